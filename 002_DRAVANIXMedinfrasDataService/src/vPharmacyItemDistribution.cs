/*
 * Holds one row of vPharmacyItemDistribution: a distribution document's number, date, text date
 * and type, two warehouse/location pairs, and the item with quantity, unit and updater. The
 * unprefixed warehouse and location fields and the Other-prefixed ones have the same shape and sit
 * side by side, so one row carries both pairs. Each value is a private field behind a get/set
 * property tagged with its column name and declared type. No logic links or checks the fields.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] serializes the private fields, so their names and types form the stored
    /// shape. Table ties the class to the vPharmacyItemDistribution source.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyItemDistribution")]
    public class vPharmacyItemDistribution
    {
        private string _DistributionNo;

        [Column(Name = "DistributionNo", DataType = "String")]
        public string DistributionNo
        {
            get { return _DistributionNo; }
            set { _DistributionNo = value; }
        }
        /// <summary>
        /// DistributionDate reads as DateTime.MinValue if not set. DistributionDateText is a
        /// separate column and is not formatted from this value.
        /// </summary>
        private DateTime _DistributionDate;

        [Column(Name = "DistributionDate", DataType = "DateTime")]
        public DateTime DistributionDate
        {
            get { return _DistributionDate; }
            set { _DistributionDate = value; }
        }
        private string _DistributionDateText;

        [Column(Name = "DistributionDateText", DataType = "String")]
        public string DistributionDateText
        {
            get { return _DistributionDateText; }
            set { _DistributionDateText = value; }
        }
        /// <summary>
        /// DistributionType is a free string. This class defines no set of allowed values and does
        /// not check it.
        /// </summary>
        private string _DistributionType;

        [Column(Name = "DistributionType", DataType = "String")]
        public string DistributionType
        {
            get { return _DistributionType; }
            set { _DistributionType = value; }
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
        /// <summary>
        /// The second warehouse/location pair mirrors WarehouseCode through LocationName. Nothing
        /// here requires the two pairs to differ.
        /// </summary>
        private string _OtherWarehouseCode;

        [Column(Name = "OtherWarehouseCode", DataType = "String")]
        public string OtherWarehouseCode
        {
            get { return _OtherWarehouseCode; }
            set { _OtherWarehouseCode = value; }
        }
        private string _OtherWarehouseName;

        [Column(Name = "OtherWarehouseName", DataType = "String")]
        public string OtherWarehouseName
        {
            get { return _OtherWarehouseName; }
            set { _OtherWarehouseName = value; }
        }
        private string _OtherLocationCode;

        [Column(Name = "OtherLocationCode", DataType = "String")]
        public string OtherLocationCode
        {
            get { return _OtherLocationCode; }
            set { _OtherLocationCode = value; }
        }
        private string _OtherLocationName;

        [Column(Name = "OtherLocationName", DataType = "String")]
        public string OtherLocationName
        {
            get { return _OtherLocationName; }
            set { _OtherLocationName = value; }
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
        /// Qty is decimal here, unlike the double Qty of the adjustment and consumption records, so
        /// totals across them need an explicit conversion. The Column attribute declares Decimal to
        /// match.
        /// </summary>
        private decimal _Qty;

        [Column(Name = "Qty", DataType = "Decimal")]
        public decimal Qty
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
        /// <summary>
        /// Updater is a plain string set by whoever fills the record, and the class does not stamp
        /// it itself.
        /// </summary>
        private string _Updater;

        [Column(Name = "Updater", DataType = "String")]
        public string Updater
        {
            get { return _Updater; }
            set { _Updater = value; }
        }
    }
}
