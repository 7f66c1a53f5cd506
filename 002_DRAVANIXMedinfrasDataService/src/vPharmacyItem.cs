/*
 * Holds one row of the vPharmacyItem source as a flat record of item, grouping, unit, supplier,
 * manufacturer and price columns, each a private field behind a get/set property tagged with its
 * column name and declared data type. Callers or the DRAVANIX data layer fill the properties, and
 * the class does no loading, validation or change tracking. Two read-only properties, HNAPPN and
 * UnitForReport, carry no Column attribute and are recomputed from the stored fields on every
 * read. They depend on BasePrice, VAT, SmallUnit, BigUnit and FactorBs being set first.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] makes the private backing fields the serialized state, so renaming or
    /// retyping a field changes the serialized form. Table names the source this record maps to.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyItem")]
    public class vPharmacyItem
    {
        private string _ItemCode;

        /// <summary>
        /// Each Column attribute gives the column name and a DataType string that matches the
        /// property's CLR type throughout this class, so changing a property's type means changing
        /// its attribute as well.
        /// </summary>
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
        private string _TherapyGroup;

        [Column(Name = "TherapyGroup", DataType = "String")]
        public string TherapyGroup
        {
            get { return _TherapyGroup; }
            set { _TherapyGroup = value; }
        }
        private string _ProductLineCode;

        [Column(Name = "ProductLineCode", DataType = "String")]
        public string ProductLineCode
        {
            get { return _ProductLineCode; }
            set { _ProductLineCode = value; }
        }
        private string _ProductLineName;

        [Column(Name = "ProductLineName", DataType = "String")]
        public string ProductLineName
        {
            get { return _ProductLineName; }
            set { _ProductLineName = value; }
        }
        private string _DKK;

        [Column(Name = "DKK", DataType = "String")]
        public string DKK
        {
            get { return _DKK; }
            set { _DKK = value; }
        }
        private string _GroupCode;

        [Column(Name = "GroupCode", DataType = "String")]
        public string GroupCode
        {
            get { return _GroupCode; }
            set { _GroupCode = value; }
        }
        private string _GroupName;

        [Column(Name = "GroupName", DataType = "String")]
        public string GroupName
        {
            get { return _GroupName; }
            set { _GroupName = value; }
        }
        private string _SubGroupName;

        [Column(Name = "SubGroupName", DataType = "String")]
        public string SubGroupName
        {
            get { return _SubGroupName; }
            set { _SubGroupName = value; }
        }
        private string _Type;

        [Column(Name = "Type", DataType = "String")]
        public string Type
        {
            get { return _Type; }
            set { _Type = value; }
        }
        private string _CatalogNo;

        [Column(Name = "CatalogNo", DataType = "String")]
        public string CatalogNo
        {
            get { return _CatalogNo; }
            set { _CatalogNo = value; }
        }
        private string _SmallUnit;

        [Column(Name = "SmallUnit", DataType = "String")]
        public string SmallUnit
        {
            get { return _SmallUnit; }
            set { _SmallUnit = value; }
        }
        private string _BigUnit;

        [Column(Name = "BigUnit", DataType = "String")]
        public string BigUnit
        {
            get { return _BigUnit; }
            set { _BigUnit = value; }
        }
        /// <summary>
        /// FactorBs is a Double, unlike the decimal prices, and UnitForReport prints it straight
        /// into its text using double-to-string formatting.
        /// </summary>
        private Double _FactorBs;

        [Column(Name = "FactorBs", DataType = "Double")]
        public Double FactorBs
        {
            get { return _FactorBs; }
            set { _FactorBs = value; }
        }
        /// <summary>
        /// BasePrice is the decimal amount that HNAPPN scales by VAT. The property applies no
        /// rounding or range check.
        /// </summary>
        private decimal _BasePrice;

        [Column(Name = "BasePrice", DataType = "Decimal")]
        public decimal BasePrice
        {
            get { return _BasePrice; }
            set { _BasePrice = value; }
        }
        private decimal _AveragePrice;

        [Column(Name = "AveragePrice", DataType = "Decimal")]
        public decimal AveragePrice
        {
            get { return _AveragePrice; }
            set { _AveragePrice = value; }
        }
        private Boolean _Formularium;

        [Column(Name = "Formularium", DataType = "Boolean")]
        public Boolean Formularium
        {
            get { return _Formularium; }
            set { _Formularium = value; }
        }
        /// <summary>
        /// ProductionDate reads as DateTime.MinValue when never assigned. Nothing in this class
        /// keeps it in step with ProductionDateText, which is a separate column set on its own.
        /// </summary>
        private DateTime _ProductionDate;

        [Column(Name = "ProductionDate", DataType = "DateTime")]
        public DateTime ProductionDate
        {
            get { return _ProductionDate; }
            set { _ProductionDate = value; }
        }
        private string _ProductionDateText;

        [Column(Name = "ProductionDateText", DataType = "String")]
        public string ProductionDateText
        {
            get { return _ProductionDateText; }
            set { _ProductionDateText = value; }
        }
        private string _LastSupplierCode;

        [Column(Name = "LastSupplierCode", DataType = "String")]
        public string LastSupplierCode
        {
            get { return _LastSupplierCode; }
            set { _LastSupplierCode = value; }
        }
        private string _LastSupplierName;

        [Column(Name = "LastSupplierName", DataType = "String")]
        public string LastSupplierName
        {
            get { return _LastSupplierName; }
            set { _LastSupplierName = value; }
        }
        private string _ManufacturerCode;

        [Column(Name = "ManufacturerCode", DataType = "String")]
        public string ManufacturerCode
        {
            get { return _ManufacturerCode; }
            set { _ManufacturerCode = value; }
        }
        private string _ManufacturerName;

        [Column(Name = "ManufacturerName", DataType = "String")]
        public string ManufacturerName
        {
            get { return _ManufacturerName; }
            set { _ManufacturerName = value; }
        }
        private decimal _OldPrice;

        [Column(Name = "OldPrice", DataType = "Decimal")]
        public decimal OldPrice
        {
            get { return _OldPrice; }
            set { _OldPrice = value; }
        }
        private decimal _LatestPrice;

        [Column(Name = "LatestPrice", DataType = "Decimal")]
        public decimal LatestPrice
        {
            get { return _LatestPrice; }
            set { _LatestPrice = value; }
        }
        /// <summary>
        /// SalesPrice is stored as Double while LatestPrice, OldPrice and BasePrice are decimal, so
        /// combining it with them needs an explicit conversion.
        /// </summary>
        private Double _SalesPrice;

        [Column(Name = "SalesPrice", DataType = "Double")]
        public Double SalesPrice
        {
            get { return _SalesPrice; }
            set { _SalesPrice = value; }
        }
        private decimal _HET;

        [Column(Name = "HET", DataType = "Decimal")]
        public decimal HET
        {
            get { return _HET; }
            set { _HET = value; }
        }
        private Double _Markup;

        [Column(Name = "Markup", DataType = "Double")]
        public Double Markup
        {
            get { return _Markup; }
            set { _Markup = value; }
        }
        private Double _GroupMarkup;

        [Column(Name = "GroupMarkup", DataType = "Double")]
        public Double GroupMarkup
        {
            get { return _GroupMarkup; }
            set { _GroupMarkup = value; }
        }
        private Double _Discount;

        [Column(Name = "Discount", DataType = "Double")]
        public Double Discount
        {
            get { return _Discount; }
            set { _Discount = value; }
        }
        private Double _Discount2;

        [Column(Name = "Discount2", DataType = "Double")]
        public Double Discount2
        {
            get { return _Discount2; }
            set { _Discount2 = value; }
        }
        /// <summary>
        /// HNAPPN treats VAT as a percentage, so a value of 10 adds ten percent to BasePrice.
        /// </summary>
        private Double _VAT;

        [Column(Name = "VAT", DataType = "Double")]
        public Double VAT
        {
            get { return _VAT; }
            set { _VAT = value; }
        }
        private string _ABCClass;

        [Column(Name = "ABCClass", DataType = "String")]
        public string ABCClass
        {
            get { return _ABCClass; }
            set { _ABCClass = value; }
        }

        /// <summary>
        /// HNAPPN is derived on each read rather than stored. VAT is converted to decimal, (100 +
        /// VAT) / 100 gives a multiplier, and that multiplier is applied to BasePrice. With VAT 10
        /// and BasePrice 2500, (110 / 100) * 2500 = 1.1 * 2500 = 2750, and VAT 0 returns BasePrice
        /// unchanged. Convert.ToDecimal throws OverflowException if VAT is NaN, infinite or outside
        /// the decimal range.
        /// </summary>
        public decimal HNAPPN
        {
            get
            {
                return ((100 + Convert.ToDecimal(VAT)) / 100) * BasePrice;
            }
        }

        /// <summary>
        /// Builds a unit caption for reports. Units that are equal under ordinal, case-sensitive
        /// comparison give SmallUnit alone, so two nulls return null. Otherwise BigUnit, " / ",
        /// FactorBs and SmallUnit are concatenated: BigUnit BOX, FactorBs 10 and SmallUnit TAB give
        /// "BOX / 10 TAB". A null unit concatenates as an empty string. FactorBs is formatted with
        /// the current culture, so 2.5 may appear as 2,5.
        /// </summary>
        public string UnitForReport
        {
            get 
            {
                if (SmallUnit == BigUnit) return SmallUnit;
                else return BigUnit + " / " + FactorBs + " " + SmallUnit;
            }
        }
    }
}
