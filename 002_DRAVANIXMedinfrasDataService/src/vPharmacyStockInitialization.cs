/*
 * Holds one row of the vPharmacyStockInitialization source named by the Table attribute, with each
 * property annotated with its column name and a declared type string. Every property stores and
 * returns its backing field without validation, and the class computes nothing from them;
 * warehouse, location and item are each carried as a code plus a name.
 */
using System;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Common;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vPharmacyStockInitialization")]
    public class vPharmacyStockInitialization
    {
        #region Variable Declaration
        /// <summary>
        /// Warehouse and location codes and names are independent fields; no check here keeps a
        /// code matched to its name.
        /// </summary>
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// Price is decimal while _Qty just below is double; no member here multiplies them, so a
        /// caller that needs a stock value must convert one of them explicitly.
        /// </summary>
        private decimal _Price;
        private double _Qty;
        private string _Unit;
        /// <summary>
        /// Defaults to false until set, so an instance built without this column being read appears
        /// unapproved.
        /// </summary>
        private bool _IsApproved;
        private DateTime _InitializationDate;
        /// <summary>
        /// Mapped as a separate string column; nothing here formats it from _InitializationDate or
        /// checks that the two agree.
        /// </summary>
        private string _InitializationDateText;
        private string _Updater;
        #endregion

        #region Getter/Setter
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

        [ColumnAttribute(Name = "Price", DataType = "Decimal")]
        public decimal Price
        {
            get { return _Price; }
            set { _Price = value; }
        }

        /// <summary>
        /// Quantity is double here, while the stock opname classes declare their quantities as
        /// decimal.
        /// </summary>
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

        [ColumnAttribute(Name = "InitializationDate", DataType = "DateTime")]
        public DateTime InitializationDate
        {
            get { return _InitializationDate; }
            set { _InitializationDate = value; }
        }

        [ColumnAttribute(Name = "InitializationDateText", DataType = "String")]
        public string InitializationDateText
        {
            get { return _InitializationDateText; }
            set { _InitializationDateText = value; }
        }

        [ColumnAttribute(Name = "Updater", DataType = "String")]
        public string Updater
        {
            get { return _Updater; }
            set { _Updater = value; }
        }
        #endregion
    }
}
