/*
 * Holds one row read from the vPharmacyPurchaseRequest view. Request header data (number, dates,
 * warehouse, location, posting flag, header updater) sits with per-item data (supplier, item,
 * catalog, product line, unit, factor, price, requested and processed quantities) in one flat
 * object. Each stored property wraps a private field tagged with a ColumnAttribute of the same
 * name. Three read-only properties at the end build display strings from those fields on every
 * read. None of the three has a column or a backing field.
 */
using System;
using System.Xml.Serialization;

using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Serializable marking covers only the private fields. ItemNameCatalog, ItemUnitFactor and
    /// RequestStatus are rebuilt from them after deserialization.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyPurchaseRequest")]
    public class vPharmacyPurchaseRequest
    {
        #region Member Variables

        private string _PurchaseRequestNo;
        private DateTime _PurchaseRequestDate;
        private string _PurchaseRequestDateText;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        /// <summary>
        /// IsHeaderPosting, IsProcessed and IsApproved are independent stored flags. Only
        /// IsProcessed feeds a computed member (RequestStatus). The other two are passed through
        /// unchanged.
        /// </summary>
        private bool _IsHeaderPosting;
        private string _HeaderUpdater;
        private string _SupplierCode;
        private string _SupplierName;
        private string _ItemCode;
        private string _ItemName;
        private string _CatalogNo;
        private string _ProductLineCode;
        private string _ProductLineName;
        private string _Unit;
        /// <summary>
        /// UnitFactor is a double, formatted as text by ItemUnitFactor. Nothing in this type
        /// multiplies it with RequestQty or Price.
        /// </summary>
        private double _UnitFactor;
        private decimal _Price;
        /// <summary>
        /// RequestQty and ProcessedQty are stored side by side. No member here compares them, so
        /// RequestStatus does not reflect a partly processed quantity.
        /// </summary>
        private double _RequestQty;
        private double _ProcessedQty;
        private string _DetailUpdater;
        /// <summary>
        /// An unset ApprovalDate reads as DateTime.MinValue, since DateTime cannot be null.
        /// ApprovalDateText is a separate stored column, so the two can differ.
        /// </summary>
        private DateTime _ApprovalDate;
        private string _ApprovalDateText;
        private bool _IsProcessed;
        private bool _IsApproved;
        /// <summary>
        /// Discount is a double here, while Price is decimal. Combining them in arithmetic requires
        /// converting one side.
        /// </summary>
        private double _Discount;

        #endregion

        #region Properties

        [ColumnAttribute(Name = "PurchaseRequestNo", DataType = "String")]
        public string PurchaseRequestNo
        {
            get { return _PurchaseRequestNo; }
            set { _PurchaseRequestNo = value; }
        }
        [ColumnAttribute(Name = "PurchaseRequestDate", DataType = "DateTime")]
        public DateTime PurchaseRequestDate
        {
            get { return _PurchaseRequestDate; }
            set { _PurchaseRequestDate = value; }
        }
        [ColumnAttribute(Name = "PurchaseRequestDateText", DataType = "String")]
        public string PurchaseRequestDateText
        {
            get { return _PurchaseRequestDateText; }
            set { _PurchaseRequestDateText = value; }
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
        [ColumnAttribute(Name = "IsHeaderPosting", DataType = "Boolean")]
        public bool IsHeaderPosting
        {
            get { return _IsHeaderPosting; }
            set { _IsHeaderPosting = value; }
        }
        [ColumnAttribute(Name = "HeaderUpdater", DataType = "String")]
        public string HeaderUpdater
        {
            get { return _HeaderUpdater; }
            set { _HeaderUpdater = value; }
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
        [ColumnAttribute(Name = "CatalogNo", DataType = "String")]
        public string CatalogNo
        {
            get { return _CatalogNo; }
            set { _CatalogNo = value; }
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
        [ColumnAttribute(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }
        [ColumnAttribute(Name = "UnitFactor", DataType = "Double")]
        public double UnitFactor
        {
            get { return _UnitFactor; }
            set { _UnitFactor = value; }
        }
        [ColumnAttribute(Name = "Price", DataType = "Decimal")]
        public decimal Price
        {
            get { return _Price; }
            set { _Price = value; }
        }
        [ColumnAttribute(Name = "RequestQty", DataType = "Double")]
        public double RequestQty
        {
            get { return _RequestQty; }
            set { _RequestQty = value; }
        }
        [ColumnAttribute(Name = "ProcessedQty", DataType = "Double")]
        public double ProcessedQty
        {
            get { return _ProcessedQty; }
            set { _ProcessedQty = value; }
        }
        [ColumnAttribute(Name = "DetailUpdater", DataType = "String")]
        public string DetailUpdater
        {
            get { return _DetailUpdater; }
            set { _DetailUpdater = value; }
        }
        [ColumnAttribute(Name = "ApprovalDate", DataType = "DateTime")]
        public DateTime ApprovalDate
        {
            get { return _ApprovalDate; }
            set { _ApprovalDate = value; }
        }
        [ColumnAttribute(Name = "ApprovalDateText", DataType = "String")]
        public string ApprovalDateText
        {
            get { return _ApprovalDateText; }
            set { _ApprovalDateText = value; }
        }
        [ColumnAttribute(Name = "IsProcessed", DataType = "Boolean")]
        public bool IsProcessed
        {
            get { return _IsProcessed; }
            set { _IsProcessed = value; }
        }
        [ColumnAttribute(Name = "IsApproved", DataType = "Boolean")]
        public bool IsApproved
        {
            get { return _IsApproved; }
            set { _IsApproved = value; }
        }
        [ColumnAttribute(Name = "Discount", DataType = "Double")]
        public double Discount
        {
            get { return _Discount; }
            set { _Discount = value; }
        }
        #endregion

        /// <summary>
        /// Joins the item name and catalog number with " / ", for example ItemName "Syrup 60 ml"
        /// and CatalogNo "C-01" give "Syrup 60 ml / C-01".
        /// </summary>
        public string ItemNameCatalog
        {
            // string.Format writes a null argument as an empty string. A missing catalog number
            // therefore yields a trailing "Syrup 60 ml / " instead of an exception.
            get { return string.Format("{0} / {1}", ItemName, CatalogNo); }
        }

        /// <summary>
        /// Joins the unit and its factor with " / ", for example Unit "BOX" and UnitFactor 10 give
        /// "BOX / 10".
        /// </summary>
        public string ItemUnitFactor
        {
            // UnitFactor is a double formatted with the current culture. A factor of 2.5 prints as
            // "2.5" or "2,5" depending on the thread culture.
            get { return string.Format("{0} / {1}", Unit, UnitFactor); }
        }

        /// <summary>
        /// Turns the IsProcessed flag into one of two fixed labels. It ignores IsApproved and
        /// ProcessedQty.
        /// </summary>
        public string RequestStatus
        {
            get {
                // When true the label is "Realisasi PO"; false, including a freshly created
                // object, gives "Belum Realisasi".
                if (IsProcessed)
                    return "Realisasi PO";
                else
                    return "Belum Realisasi";
            }
        }
    }
}
