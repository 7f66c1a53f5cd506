/*
 * Holds one row of the vPharmacyStockOpname source named by the Table attribute, with each
 * property annotated with a column name and a declared type string. All properties are plain
 * stored values with no validation, and the class derives nothing itself; in particular, the
 * difference quantity and the difference flag are read as columns, not computed from Qty and
 * ResultQty.
 */
using System;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Common;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vPharmacyStockOpname")]
    public class vPharmacyStockOpname
    {
        #region Variable Declaration
        private string _StockOpnameNo;
        private DateTime _StockOpnameDate;
        /// <summary>
        /// Separate string column; no code here formats it from _StockOpnameDate.
        /// </summary>
        private string _StockOpnameDateText;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// _ProductLineName is carried as a name only, with no matching code field.
        /// </summary>
        private string _ProductLineName;
        /// <summary>
        /// Qty and ResultQty are decimal; nothing here computes their difference, so _QtyDifferent
        /// and _IsDifference hold only what was set on them.
        /// </summary>
        private decimal _Qty;
        private string _Unit;
        private decimal _ResultQty;
        /// <summary>
        /// Because this flag is stored rather than derived, it is not updated when Qty or ResultQty
        /// changes and can disagree with them.
        /// </summary>
        private bool _IsDifference;
        /// <summary>
        /// Unlike DifferenceQty in vPharmacyStockOpnameResult, which is an absolute gap computed on
        /// read, this value is stored as given, so its sign and size are whatever the source
        /// supplied.
        /// </summary>
        private decimal _QtyDifferent;
        #endregion

        #region Getter/Setter
        /// <summary>
        /// Each property below stores and returns its backing field with no checks, so setting Qty
        /// or ResultQty leaves the stored difference values untouched.
        /// </summary>
        [ColumnAttribute(Name = "StockOpnameNo", DataType = "String")]
        public string StockOpnameNo
        {
            get { return _StockOpnameNo; }
            set { _StockOpnameNo = value; }
        }

        [ColumnAttribute(Name = "StockOpnameDate", DataType = "DateTime")]
        public DateTime StockOpnameDate
        {
            get { return _StockOpnameDate; }
            set { _StockOpnameDate = value; }
        }

        [ColumnAttribute(Name = "StockOpnameDateText", DataType = "String")]
        public string StockOpnameDateText
        {
            get { return _StockOpnameDateText; }
            set { _StockOpnameDateText = value; }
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

        [ColumnAttribute(Name = "ProductLineName", DataType = "String")]
        public string ProductLineName
        {
            get { return _ProductLineName; }
            set { _ProductLineName = value; }
        }

        [ColumnAttribute(Name = "Qty", DataType = "Decimal")]
        public decimal Qty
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

        [ColumnAttribute(Name = "ResultQty", DataType = "Decimal")]
        public decimal ResultQty
        {
            get { return _ResultQty; }
            set { _ResultQty = value; }
        }

        [ColumnAttribute(Name = "IsDifference", DataType = "Boolean")]
        public bool IsDifference
        {
            get { return _IsDifference; }
            set { _IsDifference = value; }
        }

        [ColumnAttribute(Name = "QtyDifferent", DataType = "Decimal")]
        public decimal QtyDifferent
        {
            get { return _QtyDifferent; }
            set { _QtyDifferent = value; }
        }
        #endregion
    }
}
