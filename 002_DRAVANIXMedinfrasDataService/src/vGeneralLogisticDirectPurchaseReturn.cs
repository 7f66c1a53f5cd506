/*
 * Holds one purchase-return line with its header: return number and date, supplier, the
 * DirectPurchaseNo it refers to, warehouse, location, remark, and the returned item with quantity,
 * unit, price, discount and approval flag. Mapped members are plain get/set pairs. Two unmapped
 * properties, ItemTotalValue and Subtotal, compute the same value from ReturnQty, Price and
 * Discount each time they are read. Unlike the direct-purchase class, Discount here is subtracted
 * as an amount rather than divided by 100 as a percentage, and no VAT is added.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [TableAttribute(Name = "vGeneralLogisticDirectPurchaseReturn")]
    [System.Serializable()]
    public class vGeneralLogisticDirectPurchaseReturn
    {
        #region Members

        private string _PurchaseReturnNo;
        private string _SupplierCode;
        private string _SupplierName;
        private DateTime _PurchaseReturnDate;
        /// <summary>
        /// The date and its text are separate columns, and neither is derived from or kept in step
        /// with the other.
        /// </summary>
        private string _PurchaseReturnDateText;
        /// <summary>
        /// This column has the same name as DirectPurchaseNo in vGeneralLogisticDirectPurchase, but
        /// nothing in this class checks that the number exists or that ReturnQty stays within what
        /// was bought.
        /// </summary>
        private string _DirectPurchaseNo;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        private string _Remark;
        private string _ItemCode;
        private string _ItemName;
        private double _ReturnQty;
        private string _Unit;
        /// <summary>
        /// Price is decimal here while ReturnQty and Discount are double, so the computed
        /// properties convert those two with Convert.ToDecimal before mixing them with Price.
        /// </summary>
        private decimal _Price;
        /// <summary>
        /// Discount is a double that is used as an amount subtracted from ReturnQty × Price, not as
        /// a percentage.
        /// </summary>
        private double _Discount;
        /// <summary>
        /// IsApproved is a plain flag, and setting it does not lock or change any other member.
        /// </summary>
        private bool _IsApproved;
        #endregion

        #region Public Property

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
        [ColumnAttribute(Name = "IsApproved", DataType = "Boolean")]
        public bool IsApproved
        {
            get { return _IsApproved; }
            set { _IsApproved = value; }
        }
        #region Non Public Property
         /// <summary>
         /// ItemTotalValue has no ColumnAttribute and is recomputed on each read. Example:
         /// ReturnQty 4, Price 2,500 and Discount 500 give 10,000 − 500 = 9,500.
         /// </summary>
         public decimal ItemTotalValue
        {
            get
            {
                // Convert.ToDecimal throws OverflowException when ReturnQty or Discount is NaN,
                // infinite or outside decimal's range, so a bad value fails here instead of
                // returning a number.
                return (Convert.ToDecimal(this.ReturnQty) * this.Price) - Convert.ToDecimal(this.Discount);
            }
        }

        /// <summary>
        /// Discount is subtracted once, as a plain amount, the same as in ItemTotalValue. Example:
        /// with Discount 0.1, 4 × 2,500 − 0.1 = 9,999.9.
        /// </summary>
        public decimal Subtotal
        {
            get
            {
                // A Discount at or above the gross amount makes the subtotal zero or negative, and
                // nothing here clamps it.
                return (Convert.ToDecimal(ReturnQty) * Price) - Convert.ToDecimal(Discount);
            }
        }
        #endregion 
        #endregion
    }
}
