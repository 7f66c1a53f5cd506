/*
 * Defines four serializable row classes, each a set of plain get/set properties over private
 * fields, with no logic beyond one computed total. The ColumnAttribute from DRAVANIX.Data.Core.Dal
 * tags every stored property with a column name and a data type label, and each name matches its
 * property name exactly. The classes share no state and need no call order: a caller creates an
 * instance, sets the properties, and reads them back. Only the purchasing contract class derives a
 * value, TotalAmount, which is worked out from two stored fields on every read.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    #region spTheMostCommonDiseaseBySpecialty
    /// <summary>
    /// Row for a disease count report: a date range, a specialty, one diagnosis, and four integer
    /// counts. [Serializable] lets .NET runtime serialization write out the private backing fields,
    /// so renaming a field changes the serialized form even if the property name stays the same.
    /// </summary>
    [Serializable]
    public class spTheMostCommonDiseaseBySpecialty
    {
        /// <summary>
        /// DateTime is a value type, so StartDate and EndDate read as DateTime.MinValue until they
        /// are set. Nothing checks that StartDate comes before EndDate.
        /// </summary>
        private DateTime _StartDate;

        [ColumnAttribute(Name = "StartDate", DataType = "DateTime")]
        public DateTime StartDate
        {
            get { return _StartDate; }
            set { _StartDate = value; }
        }

        private DateTime _EndDate;

        [ColumnAttribute(Name = "EndDate", DataType = "DateTime")]
        public DateTime EndDate
        {
            get { return _EndDate; }
            set { _EndDate = value; }
        }
        
        /// <summary>
        /// String fields start as null, not empty, so callers that format SpecialtyName,
        /// DiagnoseCode or DiagnoseName must handle null for rows that never set them.
        /// </summary>
        private string _SpecialtyName;

        [ColumnAttribute(Name = "SpecialtyName", DataType = "String")]
        public string SpecialtyName
        {
            get { return _SpecialtyName; }
            set { _SpecialtyName = value; }
        }

        private string _DiagnoseCode;

        [ColumnAttribute(Name = "DiagnoseCode", DataType = "String")]
        public string DiagnoseCode
        {
            get { return _DiagnoseCode; }
            set { _DiagnoseCode = value; }
        }

        private string _DiagnoseName;

        [ColumnAttribute(Name = "DiagnoseName", DataType = "String")]
        public string DiagnoseName
        {
            get { return _DiagnoseName; }
            set { _DiagnoseName = value; }
        }

        /// <summary>
        /// The counts start at zero, so an unset count cannot be told apart from a real zero. Each
        /// count is stored only as given and is never range checked.
        /// </summary>
        private int _SumOfMale;

        [ColumnAttribute(Name = "SumOfMale", DataType = "Int32")]
        public int SumOfMale
        {
            get { return _SumOfMale; }
            set { _SumOfMale = value; }
        }

        private int _SumOfFemale;

        [ColumnAttribute(Name = "SumOfFemale", DataType = "Int32")]
        public int SumOfFemale
        {
            get { return _SumOfFemale; }
            set { _SumOfFemale = value; }
        }

        /// <summary>
        /// SumAll is stored independently and is not computed from SumOfMale and SumOfFemale. For
        /// example, with 3 male and 4 female, SumAll reads whatever was set, not 7, so code that
        /// needs the counts to agree must check them itself.
        /// </summary>
        private int _SumAll;

        [ColumnAttribute(Name = "SumAll", DataType = "Int32")]
        public int SumAll
        {
            get { return _SumAll; }
            set { _SumAll = value; }
        }

        private int _SumOfDeath;

        [ColumnAttribute(Name = "SumOfDeath", DataType = "Int32")]
        public int SumOfDeath
        {
            get { return _SumOfDeath; }
            set { _SumOfDeath = value; }
        }
    }
    #endregion

    #region spLogisticItemBalanceByWarehouse
    /// <summary>
    /// Item stock row for one date, keyed by item, warehouse and location, with product line name,
    /// unit, quantity and price. It has the same shape as the pharmacy class below except that it
    /// has no ProductLineCode.
    /// </summary>
    [Serializable]
    public class spLogisticItemBalanceByWarehouseByLocation
    {
        /// <summary>
        /// SelectedDate is a single point in time rather than a range. It reads DateTime.MinValue
        /// if it is never set.
        /// </summary>
        private DateTime _SelectedDate;

        [ColumnAttribute(Name = "SelectedDate", DataType = "DateTime")]
        public DateTime SelectedDate
        {
            get { return _SelectedDate; }
            set { _SelectedDate = value; }
        }

        private string _ItemCode;

        [ColumnAttribute(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }

        private string _ItemName;

        [ColumnAttribute(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }

        private string _ProductLineName;

        [ColumnAttribute(Name = "ProductLineName", DataType = "String")]
        public string ProductLineName
        {
            get { return _ProductLineName; }
            set { _ProductLineName = value; }
        }

        private string _WarehouseCode;

        [ColumnAttribute(Name = "WarehouseCode", DataType = "String")]
        public string WarehouseCode
        {
            get { return _WarehouseCode; }
            set { _WarehouseCode = value; }
        }

        private string _WarehouseName;

        [ColumnAttribute(Name = "WarehouseName", DataType = "String")]
        public string WarehouseName
        {
            get { return _WarehouseName; }
            set { _WarehouseName = value; }
        }

        private string _LocationCode;

        [ColumnAttribute(Name = "LocationCode", DataType = "String")]
        public string LocationCode
        {
            get { return _LocationCode; }
            set { _LocationCode = value; }
        }

        private string _LocationName;

        [ColumnAttribute(Name = "LocationName", DataType = "String")]
        public string LocationName
        {
            get { return _LocationName; }
            set { _LocationName = value; }
        }

        /// <summary>
        /// Unit is free text stored as given. No conversion between units happens here, so
        /// QtyBalance is only meaningful together with this value.
        /// </summary>
        private string _Unit;

        [ColumnAttribute(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }

        /// <summary>
        /// QtyBalance is a decimal, so it can hold fractional quantities such as 2.5. Its attribute
        /// label reads Double, as written.
        /// </summary>
        private decimal _QtyBalance;

        [ColumnAttribute(Name = "QtyBalance", DataType = "Double")]
        public decimal QtyBalance
        {
            get { return _QtyBalance; }
            set { _QtyBalance = value; }
        }

        /// <summary>
        /// StockPrice is kept apart from QtyBalance, and the class derives no stock value from the
        /// two. A caller wanting a value, for example 2.5 times 4000 giving 10000, must multiply
        /// them itself.
        /// </summary>
        private decimal _StockPrice;

        [ColumnAttribute(Name = "StockPrice", DataType = "Decimal")]
        public decimal StockPrice
        {
            get { return _StockPrice; }
            set { _StockPrice = value; }
        }
    }
    #endregion

    #region spPharmacyItemBalanceByWarehouse
    /// <summary>
    /// Pharmacy item stock row for one date, per warehouse and location. Its fields mirror the
    /// logistic class, plus ProductLineCode, so code that copies between the two must handle that
    /// extra field.
    /// </summary>
    [Serializable]
    public class spPharmacyItemBalanceByWarehouseByLocation
    {
        private DateTime _SelectedDate;

        [ColumnAttribute(Name = "SelectedDate", DataType = "DateTime")]
        public DateTime SelectedDate
        {
            get { return _SelectedDate; }
            set { _SelectedDate = value; }
        }

        private string _ItemCode;

        [ColumnAttribute(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }

        private string _ItemName;

        [ColumnAttribute(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }

        /// <summary>
        /// ProductLineCode is the one property this class has that the logistic class lacks. It
        /// starts as null when not set.
        /// </summary>
        private string _ProductLineCode;

        [ColumnAttribute(Name = "ProductLineCode", DataType = "String")]
        public string ProductLineCode
        {
            get { return _ProductLineCode; }
            set { _ProductLineCode = value; }
        }

        private string _ProductLineName;

        [ColumnAttribute(Name = "ProductLineName", DataType = "String")]
        public string ProductLineName
        {
            get { return _ProductLineName; }
            set { _ProductLineName = value; }
        }

        private string _WarehouseCode;

        [ColumnAttribute(Name = "WarehouseCode", DataType = "String")]
        public string WarehouseCode
        {
            get { return _WarehouseCode; }
            set { _WarehouseCode = value; }
        }

        private string _WarehouseName;

        [ColumnAttribute(Name = "WarehouseName", DataType = "String")]
        public string WarehouseName
        {
            get { return _WarehouseName; }
            set { _WarehouseName = value; }
        }

        private string _LocationCode;

        [ColumnAttribute(Name = "LocationCode", DataType = "String")]
        public string LocationCode
        {
            get { return _LocationCode; }
            set { _LocationCode = value; }
        }

        private string _LocationName;

        [ColumnAttribute(Name = "LocationName", DataType = "String")]
        public string LocationName
        {
            get { return _LocationName; }
            set { _LocationName = value; }
        }

        private string _Unit;

        [ColumnAttribute(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }

        /// <summary>
        /// Decimal quantity tagged with the Double label, as in the logistic class. Keep both
        /// classes aligned if either one changes.
        /// </summary>
        private decimal _QtyBalance;

        [ColumnAttribute(Name = "QtyBalance", DataType = "Double")]
        public decimal QtyBalance
        {
            get { return _QtyBalance; }
            set { _QtyBalance = value; }
        }

        private decimal _StockPrice;

        [ColumnAttribute(Name = "StockPrice", DataType = "Decimal")]
        public decimal StockPrice
        {
            get { return _StockPrice; }
            set { _StockPrice = value; }
        }
    }
    #endregion

    #region spPharmacySupplierPurchasingContract
    /// <summary>
    /// Purchasing row that pairs a reporting period and a supplier contract for one item with one
    /// receipt against it. It holds both contract terms and received amounts, and only the received
    /// amounts feed TotalAmount.
    /// </summary>
    [Serializable]
    public class spPharmacySupplierPurchasingContract
    {
        /// <summary>
        /// StartDate and EndDate are stored apart from ContractStartDate and ContractEndDate. No
        /// code here compares any of the four dates or checks whether ReceiveDate falls within
        /// them.
        /// </summary>
        private DateTime _StartDate;

        [ColumnAttribute(Name = "StartDate", DataType = "DateTime")]
        public DateTime StartDate
        {
            get { return _StartDate; }
            set { _StartDate = value; }
        }

        private DateTime _EndDate;

        [ColumnAttribute(Name = "EndDate", DataType = "DateTime")]
        public DateTime EndDate
        {
            get { return _EndDate; }
            set { _EndDate = value; }
        }

        private DateTime _ContractStartDate;

        [ColumnAttribute(Name = "ContractStartDate", DataType = "DateTime")]
        public DateTime ContractStartDate
        {
            get { return _ContractStartDate; }
            set { _ContractStartDate = value; }
        }

        private DateTime _ContractEndDate;

        [ColumnAttribute(Name = "ContractEndDate", DataType = "DateTime")]
        public DateTime ContractEndDate
        {
            get { return _ContractEndDate; }
            set { _ContractEndDate = value; }
        }

        private string _ItemCode;

        [ColumnAttribute(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }

        private string _ItemName;

        [ColumnAttribute(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }

        private string _SupplierCode;

        [ColumnAttribute(Name = "SupplierCode", DataType = "String")]
        public string SupplierCode
        {
            get { return _SupplierCode; }
            set { _SupplierCode = value; }
        }

        private string _SupplierName;

        [ColumnAttribute(Name = "SupplierName", DataType = "String")]
        public string SupplierName
        {
            get { return _SupplierName; }
            set { _SupplierName = value; }
        }

        /// <summary>
        /// ContractValue and ContractDiscount are stored only. They do not take part in
        /// TotalAmount, so changing them leaves the computed total unchanged.
        /// </summary>
        private decimal _ContractValue;

        [ColumnAttribute(Name = "ContractValue", DataType = "Decimal")]
        public decimal ContractValue
        {
            get { return _ContractValue; }
            set { _ContractValue = value; }
        }

        private decimal _ContractDiscount;

        [ColumnAttribute(Name = "ContractDiscount", DataType = "Decimal")]
        public decimal ContractDiscount
        {
            get { return _ContractDiscount; }
            set { _ContractDiscount = value; }
        }

        /// <summary>
        /// ReceiveNo and ReceiveDate identify the receipt whose Amount and Discount this row
        /// carries. ReceiveNo is null until set, and ReceiveDate is DateTime.MinValue until set.
        /// </summary>
        private string _ReceiveNo;

        [ColumnAttribute(Name = "ReceiveNo", DataType = "String")]
        public string ReceiveNo
        {
            get { return _ReceiveNo; }
            set { _ReceiveNo = value; }
        }

        private DateTime _ReceiveDate;

        [ColumnAttribute(Name = "ReceiveDate", DataType = "DateTime")]
        public DateTime ReceiveDate
        {
            get { return _ReceiveDate; }
            set { _ReceiveDate = value; }
        }

        /// <summary>
        /// Amount is the minuend of TotalAmount, so every change here shows up on the next read of
        /// the total.
        /// </summary>
        private decimal _Amount;

        [ColumnAttribute(Name = "Amount", DataType = "Decimal")]
        public decimal Amount
        {
            get { return _Amount; }
            set { _Amount = value; }
        }

        /// <summary>
        /// Discount is subtracted as an absolute sum, not applied as a percentage. A discount of 10
        /// lowers the total by 10 whatever the Amount is.
        /// </summary>
        private decimal _Discount;

        [ColumnAttribute(Name = "Discount", DataType = "Decimal")]
        public decimal Discount
        {
            get { return _Discount; }
            set { _Discount = value; }
        }

        /// <summary>
        /// TotalAmount has no ColumnAttribute and no setter, so it is never paired with a column or
        /// assigned. It reads the backing fields directly on each access. For example, Amount 1000
        /// and Discount 150 give 850, and with both unset the result is 0. If Discount is greater
        /// than Amount the result is negative, since nothing clamps it. Decimal subtraction throws
        /// OverflowException only if the difference goes beyond the decimal range.
        /// </summary>
        public decimal TotalAmount
        {
            get { return _Amount - _Discount; }
        }
    }
    #endregion
}
