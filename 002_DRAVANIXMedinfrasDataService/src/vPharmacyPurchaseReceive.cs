/*
 * Holds one row read from the vPharmacyPurchaseReceive view. Header-level values (supplier,
 * warehouse, location, and the Header-prefixed discount, VAT and fees) sit beside per-item values
 * (item, unit, quantity, price and two discounts) in one flat object. Each stored property wraps a
 * private field and carries a ColumnAttribute naming a column of the same name and its declared
 * type. The only logic is TotalItemPrice, which is computed from the item fields on every read and
 * has no column of its own.
 */
using System;
using System.Xml.Serialization;

using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Marked serializable, so serializers that honour this attribute write the private fields.
    /// TotalItemPrice has no backing field and is never stored; it is recomputed from the
    /// serialized values.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyPurchaseReceive")]
    public class vPharmacyPurchaseReceive
    {
        #region Member Variables

        /// <summary>
        /// Each field backs exactly one mapped property. Until a value is assigned, strings are
        /// null, numbers are zero, bools are false and dates are DateTime.MinValue.
        /// </summary>
        private string _PurchaseReceiveNo;
        private string _DeliveryNo;
        private string _SupplierCode;
        private string _SupplierName;
        private DateTime _PurchaseReceiveDate;
        private string _PurchaseReceiveDateText;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        /// <summary>
        /// Header-level money amounts are decimal, but nothing in this type combines them with the
        /// item totals. A caller that needs a receive-level total has to apply them itself.
        /// </summary>
        private decimal _HeaderDiscount;
        /// <summary>
        /// HeaderVAT is a double while the other header amounts are decimal. Mixing it with them in
        /// arithmetic needs an explicit conversion.
        /// </summary>
        private double _HeaderVAT;
        private decimal _HeaderDeliveryFee;
        private decimal _HeaderSealFee;
        private string _ItemCode;
        private string _ItemName;
        private string _Unit;
        /// <summary>
        /// The quantity is a double. TotalItemPrice converts it to decimal before multiplying by
        /// ItemPrice.
        /// </summary>
        private double _ReceiveQty;
        private decimal _ItemPrice;
        private decimal _ItemDiscount;
        private decimal _ItemDiscount2;
        private string _PurchaseOrderNo;
        /// <summary>
        /// The bonus flag is only stored. TotalItemPrice does not look at it, so a bonus row with a
        /// non-zero ItemPrice still yields a non-zero total.
        /// </summary>
        private bool _IsBonus;
        private string _ManufacturerCode;
        private string _ManufacturerName;

        #endregion

        #region Properties

        [ColumnAttribute(Name = "PurchaseReceiveNo", DataType = "String")]
        public string PurchaseReceiveNo
        {
            get { return _PurchaseReceiveNo; }
            set { _PurchaseReceiveNo = value; }
        }
        [ColumnAttribute(Name = "DeliveryNo", DataType = "String")]
        public string DeliveryNo
        {
            get { return _DeliveryNo; }
            set { _DeliveryNo = value; }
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
        [ColumnAttribute(Name = "PurchaseReceiveDate", DataType = "DateTime")]
        public DateTime PurchaseReceiveDate
        {
            // An unset date reads as DateTime.MinValue rather than null, because DateTime is a
            // value type. PurchaseReceiveDateText is a separate column and is not derived from
            // this value.
            get { return _PurchaseReceiveDate; }
            set { _PurchaseReceiveDate = value; }
        }
        [ColumnAttribute(Name = "PurchaseReceiveDateText", DataType = "String")]
        public string PurchaseReceiveDateText
        {
            get { return _PurchaseReceiveDateText; }
            set { _PurchaseReceiveDateText = value; }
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
        [ColumnAttribute(Name = "HeaderDiscount", DataType = "Decimal")]
        public decimal HeaderDiscount
        {
            get { return _HeaderDiscount; }
            set { _HeaderDiscount = value; }
        }
        [ColumnAttribute(Name = "HeaderVAT", DataType = "Double")]
        public double HeaderVAT
        {
            get { return _HeaderVAT; }
            set { _HeaderVAT = value; }
        }
        [ColumnAttribute(Name = "HeaderDeliveryFee", DataType = "Decimal")]
        public decimal HeaderDeliveryFee
        {
            get { return _HeaderDeliveryFee; }
            set { _HeaderDeliveryFee = value; }
        }
        [ColumnAttribute(Name = "HeaderSealFee", DataType = "Decimal")]
        public decimal HeaderSealFee
        {
            get { return _HeaderSealFee; }
            set { _HeaderSealFee = value; }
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
        [ColumnAttribute(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }
        [ColumnAttribute(Name = "ReceiveQty", DataType = "Double")]
        public double ReceiveQty
        {
            get { return _ReceiveQty; }
            set { _ReceiveQty = value; }
        }
        [ColumnAttribute(Name = "ItemPrice", DataType = "Decimal")]
        public decimal ItemPrice
        {
            get { return _ItemPrice; }
            set { _ItemPrice = value; }
        }
        [ColumnAttribute(Name = "ItemDiscount", DataType = "Decimal")]
        public decimal ItemDiscount
        {
            get { return _ItemDiscount; }
            set { _ItemDiscount = value; }
        }
        [ColumnAttribute(Name = "ItemDiscount2", DataType = "Decimal")]
        public decimal ItemDiscount2
        {
            get { return _ItemDiscount2; }
            set { _ItemDiscount2 = value; }
        }
        [ColumnAttribute(Name = "PurchaseOrderNo", DataType = "String")]
        public string PurchaseOrderNo
        {
            get { return _PurchaseOrderNo; }
            set { _PurchaseOrderNo = value; }
        }
        [ColumnAttribute(Name = "IsBonus", DataType = "Boolean")]
        public bool IsBonus
        {
            get { return _IsBonus; }
            set { _IsBonus = value; }
        }
        [ColumnAttribute(Name = "ManufacturerCode", DataType = "String")]
        public string ManufacturerCode
        {
            get { return _ManufacturerCode; }
            set { _ManufacturerCode = value; }
        }
        [ColumnAttribute(Name = "ManufacturerName", DataType = "String")]
        public string ManufacturerName
        {
            get { return _ManufacturerName; }
            set { _ManufacturerName = value; }
        }
        #endregion

        /// <summary>
        /// Has no ColumnAttribute, so it is not tied to a view column and is evaluated on each get.
        /// </summary>
        public decimal TotalItemPrice
        {
            // The line amount is quantity times price, minus both discounts taken as absolute
            // amounts, with no rounding and no floor at zero. For example, ReceiveQty 3, ItemPrice
            // 10.50, ItemDiscount 2 and ItemDiscount2 1 give 31.50 - 2 - 1 = 28.50. Discounts
            // larger than the gross amount give a negative result. Convert.ToDecimal throws
            // OverflowException if ReceiveQty is NaN, infinite or outside the decimal range.
            get { return Convert.ToDecimal(ReceiveQty) * ItemPrice - ItemDiscount - ItemDiscount2; }
        }
    }
}
