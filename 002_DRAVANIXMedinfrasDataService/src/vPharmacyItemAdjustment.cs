/*
 * Holds one row of vPharmacyItemAdjustment: an adjustment document's number, date and its text
 * form, warehouse and location, approval flag, the item adjusted with quantity and unit, a reason,
 * the updater and a price. Each value lives in a private field behind a plain get/set property
 * whose Column attribute names the source column and its declared type. No property validates or
 * derives anything.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] serializes the private fields, so their names and types form the stored
    /// shape. Table ties the class to the vPharmacyItemAdjustment source.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyItemAdjustment")]
    public class vPharmacyItemAdjustment
    {
        private string _AdjustmentNo;
        [Column(Name = "AdjustmentNo", DataType = "String")]
        public string AdjustmentNo
        {
            get { return _AdjustmentNo; }
            set { _AdjustmentNo = value; }
        }
        /// <summary>
        /// AdjustmentDate reads as DateTime.MinValue if not set. AdjustmentDateText is an
        /// independent column and is not formatted from this value.
        /// </summary>
        private DateTime _AdjustmentDate;
        [Column(Name = "AdjustmentDate", DataType = "DateTime")]
        public DateTime AdjustmentDate
        {
            get { return _AdjustmentDate; }
            set { _AdjustmentDate = value; }
        }
        private string _AdjustmentDateText;
        [Column(Name = "AdjustmentDateText", DataType = "String")]
        public string AdjustmentDateText
        {
            get { return _AdjustmentDateText; }
            set { _AdjustmentDateText = value; }
        }
        private string _WarehouseCode;
        [Column(Name = "WarehouseCode", DataType = "String")]
        public string WarehouseCode
        {
            get { return _WarehouseCode; }
            set { _WarehouseCode = value; }
        }
        private string _WarehouseName;
        [Column(Name = "WarehouseName", DataType = "String")]
        public string WarehouseName
        {
            get { return _WarehouseName; }
            set { _WarehouseName = value; }
        }
        /// <summary>
        /// IsApproved is a plain flag, and this class does not stop other properties from being
        /// changed when it is true.
        /// </summary>
        private bool _IsApproved;
        [Column(Name = "IsApproved", DataType = "Boolean")]
        public bool IsApproved
        {
            get { return _IsApproved; }
            set { _IsApproved = value; }
        }
        private string _LocationCode;
        [Column(Name = "LocationCode", DataType = "String")]
        public string LocationCode
        {
            get { return _LocationCode; }
            set { _LocationCode = value; }
        }
        private string _LocationName;
        [Column(Name = "LocationName", DataType = "String")]
        public string LocationName
        {
            get { return _LocationName; }
            set { _LocationName = value; }
        }
        private string _ItemCode;
        [Column(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }
        private string _ItemName;
        [Column(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }
        /// <summary>
        /// Qty is a Double quantity kept separate from Unit, so the number is read together with
        /// Unit.
        /// </summary>
        private Double _Qty;
        [Column(Name = "Qty", DataType = "Double")]
        public Double Qty
        {
            get { return _Qty; }
            set { _Qty = value; }
        }
        private string _Unit;
        [Column(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }
        private string _Reason;
        [Column(Name = "Reason", DataType = "String")]
        public string Reason
        {
            get { return _Reason; }
            set { _Reason = value; }
        }
        private string _Updater;
        [Column(Name = "Updater", DataType = "String")]
        public string Updater
        {
            get { return _Updater; }
            set { _Updater = value; }
        }
        /// <summary>
        /// Price is decimal here, whereas the consumption record types Price as double. Code that
        /// moves prices between the two needs an explicit conversion.
        /// </summary>
        private decimal _Price;
        [Column(Name = "Price", DataType = "Decimal")]
        public decimal Price
        {
            get { return _Price; }
            set { _Price = value; }
        }
    }
}
