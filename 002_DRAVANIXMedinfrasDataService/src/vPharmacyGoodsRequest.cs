/*
 * Holds one row of the vPharmacyGoodsRequest database view. Each row is a goods request header
 * (number, dates, warehouse, location, department, description, product line) repeated with one
 * requested item, plus an approval flag, approving user and approval date. The Table and Column
 * attributes name the view and its columns, and each stored property is a plain get/set over a
 * private field. ApprovalDateForReport carries no ColumnAttribute. It turns the approval date into
 * display text with the Constant.ConstantDate formats, returning an empty string when the
 * formatted date equals DEFAULT_NULL.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vPharmacyGoodsRequest")]
    public class vPharmacyGoodsRequest
    {
        #region Private members
        private string _GoodsRequestNo;
        private DateTime _GoodsRequestDate;
        /// <summary>
        /// Separate stored text column, not derived from _GoodsRequestDate; the two change
        /// independently.
        /// </summary>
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
        /// Quantity requested, held as double. No price is carried, so this view has no money
        /// totals.
        /// </summary>
        private double _Qty;
        private string _Unit;
        /// <summary>
        /// Stored independently of the approval date and user; setting it does not change them.
        /// </summary>
        private bool _IsApproved;
        /// <summary>
        /// A stored column set independently; nothing here requires it to be filled when IsApproved
        /// is true.
        /// </summary>
        private string _UserApproval;
        /// <summary>
        /// DateTime is a value type and cannot be null. A row without an approval date still holds
        /// some DateTime value, which ApprovalDateForReport tests through its formatted text.
        /// </summary>
        private DateTime _GoodsRequestApprovalDate;
        /// <summary>
        /// Separate stored column. ApprovalDateForReport ignores it and formats
        /// _GoodsRequestApprovalDate itself.
        /// </summary>
        private string _GoodsRequestApprovalDateText;
        #endregion

        #region Public property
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

        [ColumnAttribute(Name = "RequestDescription", DataType = "String")]
        public string RequestDescription
        {
            get { return _RequestDescription; }
            set { _RequestDescription = value; }
        }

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

        /// <summary>
        /// Read-only text for reports. It is recomputed on each read from the backing field, so it
        /// follows any later set of GoodsRequestApprovalDate.
        /// </summary>
        public string ApprovalDateForReport
        {
            get 
            {
                // The date is first rendered with DEFAULT_FORMAT and compared as text to
                // DEFAULT_NULL. If they differ, the date is rendered again with DATE_FORMAT_1; if
                // they match, string.Empty is returned. DateTime.ToString(format) uses the current
                // thread culture, so the output follows that culture's calendar and names.
                if (_GoodsRequestApprovalDate.ToString(Constant.ConstantDate.DEFAULT_FORMAT) != Constant.ConstantDate.DEFAULT_NULL)
                    return _GoodsRequestApprovalDate.ToString(Constant.ConstantDate.DATE_FORMAT_1);
                else
                    return string.Empty;
            }
        }
        #endregion
    }
}
