/*
 * Holds one goods-request line joined with its header. The header covers request number and date,
 * warehouse, location, requesting department, description and product line. The line covers the
 * requested item with Qty and Unit, and the approval state: IsApproved, UserApproval, approval
 * date and its text. Each property is a plain get/set over its field, paired by ColumnAttribute
 * with a column name and a type string matching the C# type. Header values repeat on every line
 * instance, and nothing here keeps the approval fields consistent with one another.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [TableAttribute(Name = "vGeneralLogisticGoodsRequest")]
    [System.Serializable()]
    public class vGeneralLogisticGoodsRequest
    {
        #region Members

        private string _GoodsRequestNo;
        /// <summary>
        /// The DateTime and its text column are independent, so setting GoodsRequestDate leaves
        /// GoodsRequestDateText unchanged.
        /// </summary>
        private DateTime _GoodsRequestDate;
        private string _GoodsRequestDateText;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        private string _DepartmentCode;
        private string _DepartmentName;
        private string _RequestDescription;
        private string _ProductLineCode;
        private string _ProductLineName;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// Qty is double, so fractional quantities pass through, and zero or negative values are
        /// not rejected here.
        /// </summary>
        private double _Qty;
        private string _Unit;
        /// <summary>
        /// IsApproved, UserApproval and the approval date are set separately. True here does not
        /// require a user or a date, and false does not clear them.
        /// </summary>
        private bool _IsApproved;
        private string _UserApproval;
        /// <summary>
        /// DateTime is a value type, so an approval date that was never assigned reads as
        /// DateTime.MinValue rather than null; check for that before treating it as a real
        /// approval.
        /// </summary>
        private DateTime _GoodsRequestApprovalDate;
        /// <summary>
        /// The text form of the approval date is a separate string and can be null or empty while
        /// the DateTime still holds a value.
        /// </summary>
        private string _GoodsRequestApprovalDateText;

        #endregion

        #region Public Property
        
        [ColumnAttribute(Name = "GoodsRequestNo", DataType = "String")]
        public string GoodsRequestNo
        {
            get { return _GoodsRequestNo; }
            set { _GoodsRequestNo = value; }
        }

        [ColumnAttribute(Name = "GoodsRequestDate", DataType = "DateTime")]
        public DateTime GoodsRequestDate
        {
            get { return _GoodsRequestDate; }
            set { _GoodsRequestDate = value; }
        }

        [ColumnAttribute(Name = "GoodsRequestDateText", DataType = "String")]
        public string GoodsRequestDateText
        {
            get { return _GoodsRequestDateText; }
            set { _GoodsRequestDateText = value; }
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

        [ColumnAttribute(Name = "DepartmentCode", DataType = "String")]
        public string DepartmentCode
        {
            get { return _DepartmentCode; }
            set { _DepartmentCode = value; }
        }

        [ColumnAttribute(Name = "DepartmentName", DataType = "String")]
        public string DepartmentName
        {
            get { return _DepartmentName; }
            set { _DepartmentName = value; }
        }

        /// <summary>
        /// RequestDescription is free text, with no length or content check here.
        /// </summary>
        [ColumnAttribute(Name = "RequestDescription", DataType = "String")]
        public string RequestDescription
        {
            get { return _RequestDescription; }
            set { _RequestDescription = value; }
        }

        /// <summary>
        /// ProductLineCode and ProductLineName are stored separately, and nothing checks that the
        /// name belongs to the code.
        /// </summary>
        [ColumnAttribute(Name = "ProductLineCode", DataType = "String")]
        public string ProductLineCode
        {
            get { return _ProductLineCode; }
            set { _ProductLineCode = value; }
        }

        [ColumnAttribute(Name = "ProductLineName", DataType = "String")]
        public string ProductLineName
        {
            get { return _ProductLineName; }
            set { _ProductLineName = value; }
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

        [ColumnAttribute(Name = "Qty", DataType = "Double")]
        public double Qty
        {
            get { return _Qty; }
            set { _Qty = value; }
        }

        [ColumnAttribute(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }

        [ColumnAttribute(Name = "IsApproved", DataType = "Boolean")]
        public bool IsApproved
        {
            get { return _IsApproved; }
            set { _IsApproved = value; }
        }

        [ColumnAttribute(Name = "UserApproval", DataType = "String")]
        public string UserApproval
        {
            get { return _UserApproval; }
            set { _UserApproval = value; }
        }

        /// <summary>
        /// The column is declared "DateTime" and the property is non-nullable, so a missing
        /// approval date cannot be held as null here.
        /// </summary>
        [ColumnAttribute(Name = "GoodsRequestApprovalDate", DataType = "DateTime")]
        public DateTime GoodsRequestApprovalDate
        {
            get { return _GoodsRequestApprovalDate; }
            set { _GoodsRequestApprovalDate = value; }
        }

        [ColumnAttribute(Name = "GoodsRequestApprovalDateText", DataType = "String")]
        public string GoodsRequestApprovalDateText
        {
            get { return _GoodsRequestApprovalDateText; }
            set { _GoodsRequestApprovalDateText = value; }
        }

        #endregion
    }
}
