/*
 * Holds one row read from the vPharmacyPurchaseReturn view: return number and dates, supplier,
 * warehouse, location, item, quantity, unit, price, discount and approval flag. Each stored
 * property wraps a private field tagged with a ColumnAttribute naming the column. TotalPrice is
 * the only computed member. It derives a whole-number amount from ReturnQty, Price and Discount on
 * every read.
 */
using System;
using System.Xml.Serialization;

using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Only the private fields are serialized. TotalPrice has no field and is recomputed after
    /// deserialization.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyPurchaseReturn")]
    public class vPharmacyPurchaseReturn
    {
        #region Member Variables

        private string _PurchaseReturnNo;
        private DateTime _PurchaseReturnDate;
        private string _PurchaseReturnDateText;
        private string _SupplierCode;
        private string _SupplierName;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// The return quantity is a double. TotalPrice converts it to decimal, which throws for
        /// NaN, infinity or values outside the decimal range.
        /// </summary>
        private double _ReturnQty;
        private string _Unit;
        private decimal _Price;
        /// <summary>
        /// Discount is one absolute amount subtracted from the gross line value, not a rate. It is
        /// decimal here, unlike the double Discount on vPharmacyPurchaseRequest.
        /// </summary>
        private decimal _Discount;
        private bool _IsApproved;

        #endregion

        #region Properties

        [ColumnAttribute(Name = "PurchaseReturnNo", DataType = "String")]
        public string PurchaseReturnNo
        {
            get { return _PurchaseReturnNo; }
            set { _PurchaseReturnNo = value; }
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
        [ColumnAttribute(Name = "Discount", DataType = "Decimal")]
        public decimal Discount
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
        #endregion

        /// <summary>
        /// Has no ColumnAttribute and is recalculated on each get.
        /// </summary>
        public decimal TotalPrice
        {
            get {
                // Converting before multiplying keeps the price arithmetic in decimal.
                decimal qty = Convert.ToDecimal(ReturnQty);
                decimal grossAmount = qty * Price;

                // There is no floor at zero, so a discount larger than the gross amount gives a
                // negative total.
                decimal total = grossAmount - Discount;

                // Math.Round on a decimal rounds to a whole number using banker's rounding, where
                // midpoints go to the even neighbour. Quantity 2 at 12.25 with no discount gives
                // 24.50, which rounds to 24, while quantity 2 at 12.75 gives 25.50, which rounds
                // to 26.
                return Math.Round(total);
            }
        }
    }
}
