/*
 * Defines six serializable record classes, each marked with a Table attribute from the
 * DRAVANIX.Data.Core.Dal namespace imported below. In every class, each public property wraps one
 * private field and carries a Column attribute. No property validates, converts or computes
 * anything: a getter returns exactly what the setter last stored, so rules about ranges or
 * required values are not enforced by these classes. Several classes declare the same column names
 * with the same string type, such as AssetCode, GroupCode and the seven COA and seven SubLedger
 * pairs. Value-type fields hold their language defaults until assigned.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Holds one row's worth of values under a Table name equal to the class name. Its nineteen
    /// fields are eleven strings, an int, two Int16 values, three Booleans and two DateTime values.
    /// On a new instance the Booleans are false and the dates are DateTime.MinValue, so an
    /// unassigned flag or date looks the same as a stored false or minimum date. No field is marked
    /// NonSerialized, and every field type is itself serializable.
    /// </summary>
    [Serializable]
    [Table(Name = "vGeneralLedgerChartOfAccount")]
    public class vGeneralLedgerChartOfAccount
    {
        private string _kdCoa;
        private string _napek;
        private int _gd;
        private Int16 _al;
        private string _ga;
        private string _dk;
        private Int16 _arg;
        private string _kdGsl;
        private Boolean _fdn;
        private DateTime _tglupdate;
        private DateTime _tglinsert;
        private string _usrupdate;
        private string _usrinsert;
        private string _kdfield;
        private string _kduser;
        private string _nmkduser;
        private string _keterangan;
        private Boolean _aktif;
        private Boolean _isDefault;

        /// <summary>
        /// In this class each Column Name repeats its property name exactly, lower-case spelling
        /// included. Renaming a property therefore leaves the column name recorded in the attribute
        /// unchanged, and editing the Name changes only the attribute.
        /// </summary>
        [Column(Name = "kdCoa", DataType = "String")]
        public string kdCoa
        {
            get { return _kdCoa; }
            set { _kdCoa = value; }
        }

        [Column(Name = "napek", DataType = "String")]
        public string napek
        {
            get { return _napek; }
            set { _napek = value; }
        }

        /// <summary>
        /// In every property of this class the DataType string matches the C# type: gd is a 32-bit
        /// int declared "Int32", while al and arg below are 16-bit and declared "Int16". Changing
        /// one of these types means changing its string as well to keep that match.
        /// </summary>
        [Column(Name = "gd", DataType = "Int32")]
        public int gd
        {
            get { return _gd; }
            set { _gd = value; }
        }

        /// <summary>
        /// Int16 holds -32768 to 32767. A caller assigning from an int must cast, and an unchecked
        /// cast of a larger value wraps around silently instead of throwing.
        /// </summary>
        [Column(Name = "al", DataType = "Int16")]
        public Int16 al
        {
            get { return _al; }
            set { _al = value; }
        }

        [Column(Name = "ga", DataType = "String")]
        public string ga
        {
            get { return _ga; }
            set { _ga = value; }
        }

        [Column(Name = "dk", DataType = "String")]
        public string dk
        {
            get { return _dk; }
            set { _dk = value; }
        }

        [Column(Name = "arg", DataType = "Int16")]
        public Int16 arg
        {
            get { return _arg; }
            set { _arg = value; }
        }

        [Column(Name = "kdGsl", DataType = "String")]
        public string kdGsl
        {
            get { return _kdGsl; }
            set { _kdGsl = value; }
        }

        /// <summary>
        /// fdn, aktif and isDefault are non-nullable Boolean, so an empty column value has no way
        /// to show up here, and each flag reads false until set.
        /// </summary>
        [Column(Name = "fdn", DataType = "Boolean")]
        public Boolean fdn
        {
            get { return _fdn; }
            set { _fdn = value; }
        }

        /// <summary>
        /// tglupdate and tglinsert are plain DateTime, not nullable, and hold DateTime.MinValue
        /// until assigned. Code that needs to detect a missing date must test for that minimum, not
        /// for null.
        /// </summary>
        [Column(Name = "tglupdate", DataType = "DateTime")]
        public DateTime tglupdate
        {
            get { return _tglupdate; }
            set { _tglupdate = value; }
        }

        [Column(Name = "tglinsert", DataType = "DateTime")]
        public DateTime tglinsert
        {
            get { return _tglinsert; }
            set { _tglinsert = value; }
        }

        /// <summary>
        /// Like every string field here, usrupdate and usrinsert stay null until assigned. Nothing
        /// in the class fills them from the dates above or from each other.
        /// </summary>
        [Column(Name = "usrupdate", DataType = "String")]
        public string usrupdate
        {
            get { return _usrupdate; }
            set { _usrupdate = value; }
        }

        [Column(Name = "usrinsert", DataType = "String")]
        public string usrinsert
        {
            get { return _usrinsert; }
            set { _usrinsert = value; }
        }

        [Column(Name = "kdfield", DataType = "String")]
        public string kdfield
        {
            get { return _kdfield; }
            set { _kdfield = value; }
        }

        [Column(Name = "kduser", DataType = "String")]
        public string kduser
        {
            get { return _kduser; }
            set { _kduser = value; }
        }

        [Column(Name = "nmkduser", DataType = "String")]
        public string nmkduser
        {
            get { return _nmkduser; }
            set { _nmkduser = value; }
        }

        [Column(Name = "keterangan", DataType = "String")]
        public string keterangan
        {
            get { return _keterangan; }
            set { _keterangan = value; }
        }

        [Column(Name = "aktif", DataType = "Boolean")]
        public Boolean aktif
        {
            get { return _aktif; }
            set { _aktif = value; }
        }

        [Column(Name = "isDefault", DataType = "Boolean")]
        public Boolean isDefault
        {
            get { return _isDefault; }
            set { _isDefault = value; }
        }
    }

    /// <summary>
    /// Carries one fixed asset's code and name, group, method, voucher numbers, dates, amounts, COA
    /// and SubLedger strings, location, quantity and contract details, under a Table name equal to
    /// the class name. GroupCode, MethodCode and the seven COA and seven SubLedger strings also
    /// appear in vGeneralLedgerFixedAssetsGroup with identical names and string types, so values
    /// copied between the two need no conversion. PurchaseAmount, SellAmount and EndAmount are
    /// decimal, which keeps exact base-ten values. No property checks how these amounts relate to
    /// each other, or that SellDate follows PurchaseDate.
    /// </summary>
    [Serializable]
    [Table(Name = "vGeneralLedgerFixedAsset")]
    public class vGeneralLedgerFixedAsset
    {
        private string _AssetCode;
        private string _AssetName;
        private string _GroupCode;
        private string _GroupName;
        private string _MethodCode;
        private string _VoucherNoDepreciation;
        private string _VoucherNoPurchase;
        private string _VoucherNoSell;
        /// <summary>
        /// PurchaseDate, CalculateDate and SellDate are non-nullable DateTime. An instance whose
        /// SellDate was never set still carries DateTime.MinValue, and SellAmount likewise reads 0
        /// rather than empty.
        /// </summary>
        private DateTime _PurchaseDate;
        private DateTime _CalculateDate;
        private DateTime _SellDate;
        private decimal _PurchaseAmount;
        /// <summary>
        /// Age is a plain int with no unit or range enforced here, so zero or negative values are
        /// stored as given.
        /// </summary>
        private int _Age;
        private decimal _SellAmount;
        private decimal _EndAmount;
        /// <summary>
        /// The seven COA strings here and the seven SubLedger strings below use one suffix order:
        /// Activa, AccumulativeDepreciation, Depreciation, Liabilities, Revenue, Elimination, Cost.
        /// vGeneralLedgerFixedAssetsGroup declares the same fourteen names in the same order.
        /// </summary>
        private string _COAActiva;
        private string _COAAccumulativeDepreciation;
        private string _COADepreciation;
        private string _COALiabilities;
        private string _COARevenue;
        private string _COAElimination;
        private string _COACost;
        private string _SubLedgerActiva;
        private string _SubLedgerAccumulativeDepreciation;
        private string _SubLedgerDepreciation;
        private string _SubLedgerLiabilities;
        private string _SubLedgerRevenue;
        private string _SubLedgerElimination;
        private string _SubLedgerCost;
        private string _LocationCode;
        /// <summary>
        /// PurchaseQty is an int kept apart from PurchaseAmount. Nothing here multiplies or divides
        /// the two, so any per-unit figure is not available from this class.
        /// </summary>
        private int _PurchaseQty;
        private string _Unit;
        private string _SerialNumber;
        /// <summary>
        /// IsKso uses the bool alias where other classes write Boolean; both name System.Boolean,
        /// so its DataType "Boolean" matches. Like the other flags, it reads false until set.
        /// </summary>
        private bool _IsKso;
        private string _VendorName;
        private string _ContractNo;
        /// <summary>
        /// AssetGroupCode sits beside GroupCode as a separate string. The class keeps no link
        /// between them, so setting one leaves the other untouched.
        /// </summary>
        private string _AssetGroupCode;

        /// <summary>
        /// Each setter stores the string exactly as given, without trimming or case folding.
        /// Leading or trailing spaces therefore survive, and two codes that differ only by them
        /// compare unequal under ordinary string equality.
        /// </summary>
        [Column(Name = "AssetCode", DataType = "String")]
        public string AssetCode
        {
            get { return _AssetCode; }
            set { _AssetCode = value; }
        }

        [Column(Name = "AssetName", DataType = "String")]
        public string AssetName
        {
            get { return _AssetName; }
            set { _AssetName = value; }
        }

        [Column(Name = "GroupCode", DataType = "String")]
        public string GroupCode
        {
            get { return _GroupCode; }
            set { _GroupCode = value; }
        }

        [Column(Name = "GroupName", DataType = "String")]
        public string GroupName
        {
            get { return _GroupName; }
            set { _GroupName = value; }
        }

        [Column(Name = "MethodCode", DataType = "String")]
        public string MethodCode
        {
            get { return _MethodCode; }
            set { _MethodCode = value; }
        }

        [Column(Name = "VoucherNoDepreciation", DataType = "String")]
        public string VoucherNoDepreciation
        {
            get { return _VoucherNoDepreciation; }
            set { _VoucherNoDepreciation = value; }
        }

        [Column(Name = "VoucherNoPurchase", DataType = "String")]
        public string VoucherNoPurchase
        {
            get { return _VoucherNoPurchase; }
            set { _VoucherNoPurchase = value; }
        }

        [Column(Name = "VoucherNoSell", DataType = "String")]
        public string VoucherNoSell
        {
            get { return _VoucherNoSell; }
            set { _VoucherNoSell = value; }
        }

        [Column(Name = "PurchaseDate", DataType = "DateTime")]
        public DateTime PurchaseDate
        {
            get { return _PurchaseDate; }
            set { _PurchaseDate = value; }
        }

        [Column(Name = "CalculateDate", DataType = "DateTime")]
        public DateTime CalculateDate
        {
            get { return _CalculateDate; }
            set { _CalculateDate = value; }
        }

        [Column(Name = "SellDate", DataType = "DateTime")]
        public DateTime SellDate
        {
            get { return _SellDate; }
            set { _SellDate = value; }
        }

        [Column(Name = "PurchaseAmount", DataType = "Decimal")]
        public decimal PurchaseAmount
        {
            get { return _PurchaseAmount; }
            set { _PurchaseAmount = value; }
        }

        [Column(Name = "Age", DataType = "Int32")]
        public int Age
        {
            get { return _Age; }
            set { _Age = value; }
        }

        [Column(Name = "SellAmount", DataType = "Decimal")]
        public decimal SellAmount
        {
            get { return _SellAmount; }
            set { _SellAmount = value; }
        }

        [Column(Name = "EndAmount", DataType = "Decimal")]
        public decimal EndAmount
        {
            get { return _EndAmount; }
            set { _EndAmount = value; }
        }

        [Column(Name = "COAActiva", DataType = "String")]
        public string COAActiva
        {
            get { return _COAActiva; }
            set { _COAActiva = value; }
        }

        [Column(Name = "COAAccumulativeDepreciation", DataType = "String")]
        public string COAAccumulativeDepreciation
        {
            get { return _COAAccumulativeDepreciation; }
            set { _COAAccumulativeDepreciation = value; }
        }

        [Column(Name = "COADepreciation", DataType = "String")]
        public string COADepreciation
        {
            get { return _COADepreciation; }
            set { _COADepreciation = value; }
        }

        [Column(Name = "COALiabilities", DataType = "String")]
        public string COALiabilities
        {
            get { return _COALiabilities; }
            set { _COALiabilities = value; }
        }

        [Column(Name = "COARevenue", DataType = "String")]
        public string COARevenue
        {
            get { return _COARevenue; }
            set { _COARevenue = value; }
        }

        [Column(Name = "COAElimination", DataType = "String")]
        public string COAElimination
        {
            get { return _COAElimination; }
            set { _COAElimination = value; }
        }

        [Column(Name = "COACost", DataType = "String")]
        public string COACost
        {
            get { return _COACost; }
            set { _COACost = value; }
        }

        [Column(Name = "SubLedgerActiva", DataType = "String")]
        public string SubLedgerActiva
        {
            get { return _SubLedgerActiva; }
            set { _SubLedgerActiva = value; }
        }

        [Column(Name = "SubLedgerAccumulativeDepreciation", DataType = "String")]
        public string SubLedgerAccumulativeDepreciation
        {
            get { return _SubLedgerAccumulativeDepreciation; }
            set { _SubLedgerAccumulativeDepreciation = value; }
        }

        [Column(Name = "SubLedgerDepreciation", DataType = "String")]
        public string SubLedgerDepreciation
        {
            get { return _SubLedgerDepreciation; }
            set { _SubLedgerDepreciation = value; }
        }

        [Column(Name = "SubLedgerLiabilities", DataType = "String")]
        public string SubLedgerLiabilities
        {
            get { return _SubLedgerLiabilities; }
            set { _SubLedgerLiabilities = value; }
        }

        [Column(Name = "SubLedgerRevenue", DataType = "String")]
        public string SubLedgerRevenue
        {
            get { return _SubLedgerRevenue; }
            set { _SubLedgerRevenue = value; }
        }

        [Column(Name = "SubLedgerElimination", DataType = "String")]
        public string SubLedgerElimination
        {
            get { return _SubLedgerElimination; }
            set { _SubLedgerElimination = value; }
        }

        [Column(Name = "SubLedgerCost", DataType = "String")]
        public string SubLedgerCost
        {
            get { return _SubLedgerCost; }
            set { _SubLedgerCost = value; }
        }

        [Column(Name = "LocationCode", DataType = "String")]
        public string LocationCode
        {
            get { return _LocationCode; }
            set { _LocationCode = value; }
        }

        [Column(Name = "PurchaseQty", DataType = "Int32")]
        public int PurchaseQty
        {
            get { return _PurchaseQty; }
            set { _PurchaseQty = value; }
        }

        [Column(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }

        [Column(Name = "SerialNumber", DataType = "String")]
        public string SerialNumber
        {
            get { return _SerialNumber; }
            set { _SerialNumber = value; }
        }

        [Column(Name = "IsKso", DataType = "Boolean")]
        public bool IsKso
        {
            get { return _IsKso; }
            set { _IsKso = value; }
        }

        [Column(Name = "VendorName", DataType = "String")]
        public string VendorName
        {
            get { return _VendorName; }
            set { _VendorName = value; }
        }

        [Column(Name = "ContractNo", DataType = "String")]
        public string ContractNo
        {
            get { return _ContractNo; }
            set { _ContractNo = value; }
        }

        [Column(Name = "AssetGroupCode", DataType = "String")]
        public string AssetGroupCode
        {
            get { return _AssetGroupCode; }
            set { _AssetGroupCode = value; }
        }
    }

    /// <summary>
    /// Describes one entry with an asset code and name, a purchase date, a decimal AssetValue, a
    /// journal code and name, and a quantity with its unit, under a Table name equal to the class
    /// name. Its amount and quantity fields are named differently from those in
    /// vGeneralLedgerFixedAsset: AssetValue, AssetQty and AssetUnit against PurchaseAmount,
    /// PurchaseQty and Unit. As a result, the two classes cannot be matched on those fields by
    /// column name alone.
    /// </summary>
    [Serializable]
    [Table(Name = "vGeneralLedgerFixedAssetsAquisition")]
    public class vGeneralLedgerFixedAssetsAquisition
    {
        private string _AssetCode;
        private string _AssetName;
        private DateTime _PurchaseDate;
        private decimal _AssetValue;
        private string _JournalCode;
        private string _JournalName;
        /// <summary>
        /// AssetQty uses the Int32 alias with DataType "Int32". int and Int32 are the same type, so
        /// it matches the int PurchaseQty in vGeneralLedgerFixedAsset.
        /// </summary>
        private Int32 _AssetQty;
        private string _AssetUnit;

        [Column(Name = "AssetCode", DataType = "String")]
        public string AssetCode
        {
            get { return _AssetCode; }
            set { _AssetCode = value; }
        }

        [Column(Name = "AssetName", DataType = "String")]
        public string AssetName
        {
            get { return _AssetName; }
            set { _AssetName = value; }
        }

        [Column(Name = "PurchaseDate", DataType = "DateTime")]
        public DateTime PurchaseDate
        {
            get { return _PurchaseDate; }
            set { _PurchaseDate = value; }
        }

        [Column(Name = "AssetValue", DataType = "Decimal")]
        public decimal AssetValue
        {
            get { return _AssetValue; }
            set { _AssetValue = value; }
        }

        [Column(Name = "JournalCode", DataType = "String")]
        public string JournalCode
        {
            get { return _JournalCode; }
            set { _JournalCode = value; }
        }

        [Column(Name = "JournalName", DataType = "String")]
        public string JournalName
        {
            get { return _JournalName; }
            set { _JournalName = value; }
        }

        [Column(Name = "AssetQty", DataType = "Int32")]
        public Int32 AssetQty
        {
            get { return _AssetQty; }
            set { _AssetQty = value; }
        }

        [Column(Name = "AssetUnit", DataType = "String")]
        public string AssetUnit
        {
            get { return _AssetUnit; }
            set { _AssetUnit = value; }
        }
    }

    /// <summary>
    /// Each instance holds one set of depreciation values for an asset: a Period, a
    /// DepreciationDate, JournalValue, DepreciationValue and Accumulation, plus two decimal
    /// counters, under a Table name equal to the class name. The class does no arithmetic, so
    /// Accumulation is whatever was stored and is not summed from DepreciationValue here.
    /// </summary>
    [Serializable]
    [Table(Name = "vGeneralLedgerFixedAssetDepreciation")]
    public class vGeneralLedgerFixedAssetDepreciation
    {
        /// <summary>
        /// Counter and CounterJurnalHeader are decimal with DataType "Decimal", while
        /// vGeneralLedgerFixedAssetDepreciationAccumulation declares Counter and CounterHeader as
        /// strings. Copying between the two classes needs an explicit conversion; for example,
        /// decimal 12 becomes the string "12" through ToString.
        /// </summary>
        private decimal _Counter;
        private string _AssetCode;
        private string _AssetName;
        /// <summary>
        /// Period is decimal here but a string in the accumulation class. A value such as 3 must go
        /// through ToString one way or decimal.Parse the other, and Parse throws on text that is
        /// not a number.
        /// </summary>
        private decimal _Period;
        private DateTime _DepreciationDate;
        /// <summary>
        /// JournalValue, DepreciationValue and Accumulation are three independent decimals. None is
        /// computed from another inside this class, and all read 0 until set.
        /// </summary>
        private decimal _JournalValue;
        private decimal _DepreciationValue;
        private decimal _Accumulation;
        private decimal _CounterJurnalHeader;

        [Column(Name = "Counter", DataType = "Decimal")]
        public decimal Counter
        {
            get { return _Counter; }
            set { _Counter = value; }
        }

        [Column(Name = "AssetCode", DataType = "String")]
        public string AssetCode
        {
            get { return _AssetCode; }
            set { _AssetCode = value; }
        }

        [Column(Name = "AssetName", DataType = "String")]
        public string AssetName
        {
            get { return _AssetName; }
            set { _AssetName = value; }
        }

        [Column(Name = "Period", DataType = "Decimal")]
        public decimal Period
        {
            get { return _Period; }
            set { _Period = value; }
        }

        [Column(Name = "DepreciationDate", DataType = "DateTime")]
        public DateTime DepreciationDate
        {
            get { return _DepreciationDate; }
            set { _DepreciationDate = value; }
        }

        [Column(Name = "JournalValue", DataType = "Decimal")]
        public decimal JournalValue
        {
            get { return _JournalValue; }
            set { _JournalValue = value; }
        }

        [Column(Name = "DepreciationValue", DataType = "Decimal")]
        public decimal DepreciationValue
        {
            get { return _DepreciationValue; }
            set { _DepreciationValue = value; }
        }

        [Column(Name = "Accumulation", DataType = "Decimal")]
        public decimal Accumulation
        {
            get { return _Accumulation; }
            set { _Accumulation = value; }
        }

        [Column(Name = "CounterJurnalHeader", DataType = "Decimal")]
        public decimal CounterJurnalHeader
        {
            get { return _CounterJurnalHeader; }
            set { _CounterJurnalHeader = value; }
        }
    }

    /// <summary>
    /// Carries the same depreciation values as vGeneralLedgerFixedAssetDepreciation plus
    /// PurchaseDate, CalculateDate, JournalCode and TransactionNo, under a Table name equal to the
    /// class name. Here Counter, Period and CounterHeader are strings, so sorting instances by them
    /// compares text: under ordinal comparison "10" sorts before "9", unlike the decimal Counter
    /// and Period in the other class. The three monetary values are decimal in both classes and
    /// copy across directly.
    /// </summary>
    [Serializable]
    [Table(Name = "vGeneralLedgerFixedAssetDepreciationAccumulation")]
    public class vGeneralLedgerFixedAssetDepreciationAccumulation
    {
        private string _Counter;
        private string _AssetCode;
        private string _AssetName;
        private string _Period;
        /// <summary>
        /// DepreciationDate, PurchaseDate and CalculateDate are non-nullable DateTime that default
        /// to DateTime.MinValue. Nothing here checks that DepreciationDate falls on or after
        /// PurchaseDate.
        /// </summary>
        private DateTime _DepreciationDate;
        private decimal _JournalValue;
        private decimal _DepreciationValue;
        private decimal _Accumulation;
        /// <summary>
        /// CounterHeader stands where the decimal class has CounterJurnalHeader. Because both the
        /// names and the types differ, copying properties by matching names would leave this value
        /// behind.
        /// </summary>
        private string _CounterHeader;
        private DateTime _PurchaseDate;
        private DateTime _CalculateDate;
        private string _JournalCode;
        private string _TransactionNo;

        [Column(Name = "Counter", DataType = "String")]
        public string Counter
        {
            get { return _Counter; }
            set { _Counter = value; }
        }

        [Column(Name = "AssetCode", DataType = "String")]
        public string AssetCode
        {
            get { return _AssetCode; }
            set { _AssetCode = value; }
        }

        [Column(Name = "AssetName", DataType = "String")]
        public string AssetName
        {
            get { return _AssetName; }
            set { _AssetName = value; }
        }

        [Column(Name = "Period", DataType = "String")]
        public string Period
        {
            get { return _Period; }
            set { _Period = value; }
        }

        [Column(Name = "DepreciationDate", DataType = "DateTime")]
        public DateTime DepreciationDate
        {
            get { return _DepreciationDate; }
            set { _DepreciationDate = value; }
        }

        [Column(Name = "JournalValue", DataType = "Decimal")]
        public decimal JournalValue
        {
            get { return _JournalValue; }
            set { _JournalValue = value; }
        }

        [Column(Name = "DepreciationValue", DataType = "Decimal")]
        public decimal DepreciationValue
        {
            get { return _DepreciationValue; }
            set { _DepreciationValue = value; }
        }

        [Column(Name = "Accumulation", DataType = "Decimal")]
        public decimal Accumulation
        {
            get { return _Accumulation; }
            set { _Accumulation = value; }
        }

        [Column(Name = "CounterHeader", DataType = "String")]
        public string CounterHeader
        {
            get { return _CounterHeader; }
            set { _CounterHeader = value; }
        }

        [Column(Name = "PurchaseDate", DataType = "DateTime")]
        public DateTime PurchaseDate
        {
            get { return _PurchaseDate; }
            set { _PurchaseDate = value; }
        }

        [Column(Name = "CalculateDate", DataType = "DateTime")]
        public DateTime CalculateDate
        {
            get { return _CalculateDate; }
            set { _CalculateDate = value; }
        }

        [Column(Name = "JournalCode", DataType = "String")]
        public string JournalCode
        {
            get { return _JournalCode; }
            set { _JournalCode = value; }
        }

        [Column(Name = "TransactionNo", DataType = "String")]
        public string TransactionNo
        {
            get { return _TransactionNo; }
            set { _TransactionNo = value; }
        }
    }

    /// <summary>
    /// Holds one group's settings: a code and name, a MethodCode with a MethodName, the seven COA
    /// and seven SubLedger strings, and a decimal Factor, under a Table name equal to the class
    /// name. GroupCode, GroupName, MethodCode and all fourteen COA and SubLedger names also appear
    /// on vGeneralLedgerFixedAsset with the same string type. MethodName and Factor do not appear
    /// there. Nothing in the class ties these strings to each other or checks them.
    /// </summary>
    [Serializable]
    [Table(Name = "vGeneralLedgerFixedAssetsGroup")]
    public class vGeneralLedgerFixedAssetsGroup
    {
        private string _GroupCode;
        private string _GroupName;
        private string _MethodCode;
        private string _MethodName;
        private string _COAActiva;
        private string _COAAccumulativeDepreciation;
        private string _COADepreciation;
        private string _COALiabilities;
        private string _COARevenue;
        private string _COAElimination;
        private string _COACost;
        private string _SubLedgerActiva;
        private string _SubLedgerAccumulativeDepreciation;
        private string _SubLedgerDepreciation;
        private string _SubLedgerLiabilities;
        private string _SubLedgerRevenue;
        private string _SubLedgerElimination;
        private string _SubLedgerCost;
        /// <summary>
        /// Factor is a decimal with no range check and reads 0 until set. The class never applies
        /// it to any amount. A caller that divides by it must handle that default, because decimal
        /// division by zero throws DivideByZeroException.
        /// </summary>
        private decimal _Factor;

        [Column(Name = "GroupCode", DataType = "String")]
        public string GroupCode
        {
            get { return _GroupCode; }
            set { _GroupCode = value; }
        }

        [Column(Name = "GroupName", DataType = "String")]
        public string GroupName
        {
            get { return _GroupName; }
            set { _GroupName = value; }
        }

        [Column(Name = "MethodCode", DataType = "String")]
        public string MethodCode
        {
            get { return _MethodCode; }
            set { _MethodCode = value; }
        }

        [Column(Name = "MethodName", DataType = "String")]
        public string MethodName
        {
            get { return _MethodName; }
            set { _MethodName = value; }
        }

        [Column(Name = "COAActiva", DataType = "String")]
        public string COAActiva
        {
            get { return _COAActiva; }
            set { _COAActiva = value; }
        }

        [Column(Name = "COAAccumulativeDepreciation", DataType = "String")]
        public string COAAccumulativeDepreciation
        {
            get { return _COAAccumulativeDepreciation; }
            set { _COAAccumulativeDepreciation = value; }
        }

        [Column(Name = "COADepreciation", DataType = "String")]
        public string COADepreciation
        {
            get { return _COADepreciation; }
            set { _COADepreciation = value; }
        }

        [Column(Name = "COALiabilities", DataType = "String")]
        public string COALiabilities
        {
            get { return _COALiabilities; }
            set { _COALiabilities = value; }
        }

        [Column(Name = "COARevenue", DataType = "String")]
        public string COARevenue
        {
            get { return _COARevenue; }
            set { _COARevenue = value; }
        }

        [Column(Name = "COAElimination", DataType = "String")]
        public string COAElimination
        {
            get { return _COAElimination; }
            set { _COAElimination = value; }
        }

        [Column(Name = "COACost", DataType = "String")]
        public string COACost
        {
            get { return _COACost; }
            set { _COACost = value; }
        }

        [Column(Name = "SubLedgerActiva", DataType = "String")]
        public string SubLedgerActiva
        {
            get { return _SubLedgerActiva; }
            set { _SubLedgerActiva = value; }
        }

        [Column(Name = "SubLedgerAccumulativeDepreciation", DataType = "String")]
        public string SubLedgerAccumulativeDepreciation
        {
            get { return _SubLedgerAccumulativeDepreciation; }
            set { _SubLedgerAccumulativeDepreciation = value; }
        }

        [Column(Name = "SubLedgerDepreciation", DataType = "String")]
        public string SubLedgerDepreciation
        {
            get { return _SubLedgerDepreciation; }
            set { _SubLedgerDepreciation = value; }
        }

        [Column(Name = "SubLedgerLiabilities", DataType = "String")]
        public string SubLedgerLiabilities
        {
            get { return _SubLedgerLiabilities; }
            set { _SubLedgerLiabilities = value; }
        }

        [Column(Name = "SubLedgerRevenue", DataType = "String")]
        public string SubLedgerRevenue
        {
            get { return _SubLedgerRevenue; }
            set { _SubLedgerRevenue = value; }
        }

        [Column(Name = "SubLedgerElimination", DataType = "String")]
        public string SubLedgerElimination
        {
            get { return _SubLedgerElimination; }
            set { _SubLedgerElimination = value; }
        }

        [Column(Name = "SubLedgerCost", DataType = "String")]
        public string SubLedgerCost
        {
            get { return _SubLedgerCost; }
            set { _SubLedgerCost = value; }
        }

        [Column(Name = "Factor", DataType = "Decimal")]
        public decimal Factor
        {
            get { return _Factor; }
            set { _Factor = value; }
        }
    }
}
