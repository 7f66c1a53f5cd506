/*
 * Holds one row of the vPharmacyDirectPurchaseReturn database view. Each row is a purchase return
 * header (number, supplier, dates, direct purchase number, warehouse, location, remark, approval
 * flag) repeated with one returned item line. The Table and Column attributes name the view and
 * its columns, and every property is a plain get/set over a private field. No amounts are computed
 * here; line values come already stored in the view's columns.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] requires every field to be serializable. All fields here are string,
    /// DateTime, double, decimal or bool, which all are.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyDirectPurchaseReturn")]
    public class vPharmacyDirectPurchaseReturn
    {
        #region Private members
        /// <summary>
        /// Also exposed as PurchaseReturnNo by vPharmacyCreditNote, so credit notes and return
        /// lines with the same number can be paired.
        /// </summary>
        private string _PurchaseReturnNo;
        private string _SupplierCode;
        private string _SupplierName;
        private DateTime _PurchaseReturnDate;
        /// <summary>
        /// Separate stored text column, not derived from _PurchaseReturnDate; setting one leaves
        /// the other unchanged.
        /// </summary>
        private string _PurchaseReturnDateText;
        /// <summary>
        /// Same column name as DirectPurchaseNo in vPharmacyDirectPurchase, so a return row can be
        /// matched to purchase rows with the same number.
        /// </summary>
        private string _DirectPurchaseNo;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        private string _Remark;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// Quantity is double while Price is decimal. Any caller multiplying them must convert one
        /// side, as the other views do with Convert.ToDecimal.
        /// </summary>
        private double _ReturnQty;
        private string _Unit;
        private decimal _Price;
        /// <summary>
        /// Discount and LineAmount are double, unlike the decimal Price, so mixing them in
        /// arithmetic needs an explicit conversion.
        /// </summary>
        private double _Discount;
        /// <summary>
        /// Stored as read from the view. The class does not check it against ReturnQty, Price or
        /// Discount, so it stays as loaded even if those properties change.
        /// </summary>
        private double _LineAmount;
        /// <summary>
        /// A plain flag; setting it changes only this object.
        /// </summary>
        private bool _IsApproved;
        #endregion

        #region Public property
        [ColumnAttribute(Name = "PurchaseReturnNo", DataType = "String")]
        public string PurchaseReturnNo
        {
            get { return _PurchaseReturnNo; }
            set { _PurchaseReturnNo = value; }
        }

        [ColumnAttribute(Name = "SupplierCode", DataType = "String")]
        public string SupplierCode
        {
            get { return _SupplierCode; }
            set { _SupplierCode = value; }
        }

        [ColumnAttribute(Name = "SupplierName", DataType = "String")]
        public string SupplierName
        {
            get { return _SupplierName; }
            set { _SupplierName = value; }
        }

        [ColumnAttribute(Name = "PurchaseReturnDate", DataType = "DateTime")]
        public DateTime PurchaseReturnDate
        {
            get { return _PurchaseReturnDate; }
            set { _PurchaseReturnDate = value; }
        }

        [ColumnAttribute(Name = "PurchaseReturnDateText", DataType = "String")]
        public string PurchaseReturnDateText
        {
            get { return _PurchaseReturnDateText; }
            set { _PurchaseReturnDateText = value; }
        }

        [ColumnAttribute(Name = "DirectPurchaseNo", DataType = "String")]
        public string DirectPurchaseNo
        {
            get { return _DirectPurchaseNo; }
            set { _DirectPurchaseNo = value; }
        }

        [ColumnAttribute(Name = "WarehouseCode", DataType = "String")]
        public string WarehouseCode
        {
            get { return _WarehouseCode; }
            set { _WarehouseCode = value; }
        }

        [ColumnAttribute(Name = "WarehouseName", DataType = "String")]
        public string WarehouseName
        {
            get { return _WarehouseName; }
            set { _WarehouseName = value; }
        }

        [ColumnAttribute(Name = "LocationCode", DataType = "String")]
        public string LocationCode
        {
            get { return _LocationCode; }
            set { _LocationCode = value; }
        }

        [ColumnAttribute(Name = "LocationName", DataType = "String")]
        public string LocationName
        {
            get { return _LocationName; }
            set { _LocationName = value; }
        }

        [ColumnAttribute(Name = "Remark", DataType = "String")]
        public string Remark
        {
            get { return _Remark; }
            set { _Remark = value; }
        }


        [ColumnAttribute(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }

        [ColumnAttribute(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }

        [ColumnAttribute(Name = "ReturnQty", DataType = "Double")]
        public double ReturnQty
        {
            get { return _ReturnQty; }
            set { _ReturnQty = value; }
        }

        [ColumnAttribute(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }

        [ColumnAttribute(Name = "Price", DataType = "Decimal")]
        public decimal Price
        {
            get { return _Price; }
            set { _Price = value; }
        }

        [ColumnAttribute(Name = "Discount", DataType = "Double")]
        public double Discount
        {
            get { return _Discount; }
            set { _Discount = value; }
        }

        [ColumnAttribute(Name = "LineAmount", DataType = "Double")]
        public double LineAmount
        {
            get { return _LineAmount; }
            set { _LineAmount = value; }
        }

        [ColumnAttribute(Name = "IsApproved", DataType = "Boolean")]
        public bool IsApproved
        {
            get { return _IsApproved; }
            set { _IsApproved = value; }
        }
        #endregion
    }
}
