/*
 * Holds one row of vPharmacyItemConsumption: a consumption document's number, date and text date,
 * the department and warehouse/location involved, an approval flag, and the item with quantity,
 * unit and price. Values sit in private fields behind get/set properties marked with the source
 * column name and declared type. The class has no logic beyond storing them.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] serializes the private fields, so their names and types form the stored
    /// shape. Table ties the class to the vPharmacyItemConsumption source.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyItemConsumption")]
    public class vPharmacyItemConsumption
    {
        private string _ConsumptionNo;
        [Column(Name = "ConsumptionNo", DataType = "String")]
        public string ConsumptionNo
        {
            get { return _ConsumptionNo; }
            set { _ConsumptionNo = value; }
        }
        /// <summary>
        /// ConsumptionDate reads as DateTime.MinValue if not set. ConsumptionDateText is a separate
        /// column and is not formatted from this value.
        /// </summary>
        private DateTime _ConsumptionDate;
        [Column(Name = "ConsumptionDate", DataType = "DateTime")]
        public DateTime ConsumptionDate
        {
            get { return _ConsumptionDate; }
            set { _ConsumptionDate = value; }
        }
        private string _ConsumptionDateText;
        [Column(Name = "ConsumptionDateText", DataType = "String")]
        public string ConsumptionDateText
        {
            get { return _ConsumptionDateText; }
            set { _ConsumptionDateText = value; }
        }
        /// <summary>
        /// Department code and name are separate columns, and nothing here checks that they belong
        /// together. The same holds for the warehouse and location pairs below.
        /// </summary>
        private string _DepartmentCode;
        [Column(Name = "DepartmentCode", DataType = "String")]
        public string DepartmentCode
        {
            get { return _DepartmentCode; }
            set { _DepartmentCode = value; }
        }
        private string _DepartmentName;
        [Column(Name = "DepartmentName", DataType = "String")]
        public string DepartmentName
        {
            get { return _DepartmentName; }
            set { _DepartmentName = value; }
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
        /// Qty is a Double quantity paired with Unit. As with every field here, an unset value
        /// reads as 0 or null rather than failing.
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
        /// <summary>
        /// Price is double in this record, while the adjustment record uses decimal. Its Column
        /// attribute declares Double to match, so a type change must update both.
        /// </summary>
        private double _Price;
        [Column(Name = "Price", DataType = "Double")]
        public double Price
        {
            get { return _Price; }
            set { _Price = value; }
        }
    }
}
