/*
 * Declares three serializable record classes. Each one carries a Table attribute naming a database
 * view, and each column of that view gets one private field and one get/set property. Every
 * property carries a Column attribute whose Name repeats the property name and whose DataType
 * string names the property's own CLR type, so each field, property and attribute trio has to be
 * edited together. No member computes, checks or converts anything: getters return their field and
 * setters store the value unchanged. Any relation between columns, such as bill totals or a date
 * beside its text form, therefore holds only as far as the assigned data keeps it.
 */
using System;

namespace DRAVANIX.Medinfras.Data.Service
{

    #region vMedicalDiagnosticTransaction

    /// <summary>
    /// Extends vRegistrationMD with transaction, item, pricing and payment columns. Under
    /// [Serializable], binary serialization walks the whole type hierarchy, so the inherited fields
    /// are stored along with these, and vRegistrationMD must itself be marked serializable for this
    /// type to serialize. Serialized data is keyed by private field names. Renaming a field such as
    /// _ItemQty therefore stops earlier serialized instances from restoring its value.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.Table(Name = "vMedicalDiagnosticTransaction")]
    public class vMedicalDiagnosticTransaction : vRegistrationMD
    {
        #region Private Members

        /// <summary>
        /// Fields hold their CLR defaults until a setter runs: null for strings, 0 for int, decimal
        /// and Double, false for bool and DateTime.MinValue for dates. A value that was never
        /// assigned therefore looks the same as a real zero, false or MinValue.
        /// </summary>
        private string _Doctor;
        /// <summary>
        /// DisplayOrder is only stored here; nothing in this class sorts instances by it or keeps
        /// it unique.
        /// </summary>
        private int _DisplayOrder;
        private string _AdmissionSourceCode;
        private string _AdmissionSource;
        private string _TransactionType;
        private string _TransactionNo;
        private DateTime _TransactionDate;
        /// <summary>
        /// _TransactionTime is a string kept apart from _TransactionDate, and nothing in the class
        /// joins, parses or checks the two. The time part of TransactionDate and this text can
        /// therefore disagree, and code that needs a full timestamp must pick one source.
        /// </summary>
        private string _TransactionTime;
        private string _TransactionPhysician;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// _ItemQty is a Double while every money field is decimal. C# has no implicit conversion
        /// between the two, so quantity times price needs an explicit cast; for example, ItemQty *
        /// BasePrice1 does not compile until ItemQty is cast to decimal.
        /// </summary>
        private Double _ItemQty;
        private string _ItemUnit;
        /// <summary>
        /// _Counter is decimal, not an integer type, matching its Decimal column type, so it can
        /// hold fractional values.
        /// </summary>
        private decimal _Counter;
        private string _NoPhoto;
        /// <summary>
        /// The four numbered sets CompTrf1 to 4, Deductible1 to 4, Discount1 to 4 and BasePrice1 to
        /// 4 run in parallel by suffix. The class neither sums them nor checks that a given suffix
        /// is filled in every set, so code that combines them must pair fields with the same number
        /// itself.
        /// </summary>
        private decimal _CompTrf1;
        private decimal _CompTrf2;
        private decimal _CompTrf3;
        private decimal _CompTrf4;
        private decimal _Deductible1;
        private decimal _Deductible2;
        private decimal _Deductible3;
        private decimal _Deductible4;
        private decimal _Discount1;
        private decimal _Discount2;
        private decimal _Discount3;
        private decimal _Discount4;
        private decimal _BasePrice1;
        private decimal _BasePrice2;
        private decimal _BasePrice3;
        private decimal _BasePrice4;
        /// <summary>
        /// Cito and Complication each hold an amount with its own discount and deduction amount.
        /// The spelling differs between CitoDeductAmount and ComplicationDeducAmount, and the
        /// Column names repeat each spelling exactly, so neither can be renamed without changing
        /// its column name too.
        /// </summary>
        private decimal _CitoAmount;
        private decimal _CitoDiscAmount;
        private decimal _CitoDeductAmount;
        private decimal _ComplicationAmount;
        private decimal _ComplicationDiscAmount;
        private decimal _ComplicationDeducAmount;
        /// <summary>
        /// PatientBillAmount and PayerBillAmount are stored values, not derived from the component
        /// fields above. Changing a base price, discount or deductible in memory leaves both bill
        /// amounts as they were.
        /// </summary>
        private decimal _PatientBillAmount;
        private decimal _PayerBillAmount;
        /// <summary>
        /// These three flags are int rather than bool, unlike _IsUsePhysician. Callers therefore
        /// compare them as numbers, and a setter accepts any int, including values other than 0 and
        /// 1, without change.
        /// </summary>
        private int _IsVariablePrice;
        private int _IsFreeOfCharge;
        private int _IsApproved;
        /// <summary>
        /// No setter in this class touches _UpdatedDate or _UpdatedBy; they change only when
        /// assigned directly.
        /// </summary>
        private DateTime _UpdatedDate;
        private string _UpdatedBy;
        /// <summary>
        /// Three payment number slots, numbered 1 to 3. Nothing here ties them to the four numbered
        /// price sets or requires them to be filled in order.
        /// </summary>
        private string _PaymentNo1;
        private string _PaymentNo2;
        private string _PaymentNo3;
        private bool _IsUsePhysician;
        /// <summary>
        /// _Result and _Result2 are independent strings; neither is filled from the other.
        /// </summary>
        private string _Result;
        private string _Result2;

        #endregion

        #region Public Properties

        /// <summary>
        /// Each Column attribute pairs a property with a view column by Name and states a DataType
        /// string that, throughout this file, names the same type as the property. Changing a
        /// property's type without its DataType string, or a Name without the view column, puts the
        /// two out of step.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "Doctor", DataType = "String")]
        public string Doctor
        {
            get { return _Doctor; }
            set { _Doctor = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "DisplayOrder", DataType = "Int32")]
        public int DisplayOrder
        {
            get { return _DisplayOrder; }
            set { _DisplayOrder = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "AdmissionSourceCode", DataType = "String")]
        public string AdmissionSourceCode
        {
            get { return _AdmissionSourceCode; }
            set { _AdmissionSourceCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "AdmissionSource", DataType = "String")]
        public string AdmissionSource
        {
            get { return _AdmissionSource; }
            set { _AdmissionSource = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "TransactionType", DataType = "String")]
        public string TransactionType
        {
            get { return _TransactionType; }
            set { _TransactionType = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "TransactionNo", DataType = "String")]
        public string TransactionNo
        {
            get { return _TransactionNo; }
            set { _TransactionNo = value; }
        }

        /// <summary>
        /// Being a non-nullable DateTime, this property cannot carry an empty value; an instance
        /// whose date was never set returns DateTime.MinValue.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "TransactionDate", DataType = "DateTime")]
        public DateTime TransactionDate
        {
            get { return _TransactionDate; }
            set { _TransactionDate = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "TransactionTime", DataType = "String")]
        public string TransactionTime
        {
            get { return _TransactionTime; }
            set { _TransactionTime = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "TransactionPhysician", DataType = "String")]
        public string TransactionPhysician
        {
            get { return _TransactionPhysician; }
            set { _TransactionPhysician = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }

        /// <summary>
        /// The only Double column in this class; its DataType string Double must stay in step with
        /// the property type.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "ItemQty", DataType = "Double")]
        public Double ItemQty
        {
            get { return _ItemQty; }
            set { _ItemQty = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "ItemUnit", DataType = "String")]
        public string ItemUnit
        {
            get { return _ItemUnit; }
            set { _ItemUnit = value; }
        }

        /// <summary>
        /// Counter keeps the Decimal type in both the field and the attribute, even though the name
        /// suggests a count.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "Counter", DataType = "Decimal")]
        public decimal Counter
        {
            get { return _Counter; }
            set { _Counter = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "NoPhoto", DataType = "String")]
        public string NoPhoto
        {
            get { return _NoPhoto; }
            set { _NoPhoto = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "CompTrf1", DataType = "Decimal")]
        public decimal CompTrf1
        {
            get { return _CompTrf1; }
            set { _CompTrf1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "CompTrf2", DataType = "Decimal")]
        public decimal CompTrf2
        {
            get { return _CompTrf2; }
            set { _CompTrf2 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "CompTrf3", DataType = "Decimal")]
        public decimal CompTrf3
        {
            get { return _CompTrf3; }
            set { _CompTrf3 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "CompTrf4", DataType = "Decimal")]
        public decimal CompTrf4
        {
            get { return _CompTrf4; }
            set { _CompTrf4 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "Deductible1", DataType = "Decimal")]
        public decimal Deductible1
        {
            get { return _Deductible1; }
            set { _Deductible1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "Deductible2", DataType = "Decimal")]
        public decimal Deductible2
        {
            get { return _Deductible2; }
            set { _Deductible2 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "Deductible3", DataType = "Decimal")]
        public decimal Deductible3
        {
            get { return _Deductible3; }
            set { _Deductible3 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "Deductible4", DataType = "Decimal")]
        public decimal Deductible4
        {
            get { return _Deductible4; }
            set { _Deductible4 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "Discount1", DataType = "Decimal")]
        public decimal Discount1
        {
            get { return _Discount1; }
            set { _Discount1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "Discount2", DataType = "Decimal")]
        public decimal Discount2
        {
            get { return _Discount2; }
            set { _Discount2 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "Discount3", DataType = "Decimal")]
        public decimal Discount3
        {
            get { return _Discount3; }
            set { _Discount3 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "Discount4", DataType = "Decimal")]
        public decimal Discount4
        {
            get { return _Discount4; }
            set { _Discount4 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "BasePrice1", DataType = "Decimal")]
        public decimal BasePrice1
        {
            get { return _BasePrice1; }
            set { _BasePrice1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "BasePrice2", DataType = "Decimal")]
        public decimal BasePrice2
        {
            get { return _BasePrice2; }
            set { _BasePrice2 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "BasePrice3", DataType = "Decimal")]
        public decimal BasePrice3
        {
            get { return _BasePrice3; }
            set { _BasePrice3 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "BasePrice4", DataType = "Decimal")]
        public decimal BasePrice4
        {
            get { return _BasePrice4; }
            set { _BasePrice4 = value; }
        }

        /// <summary>
        /// CitoAmount and its discount and deduction amounts are stored as given; nothing subtracts
        /// the discount or deduction from the amount.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "CitoAmount", DataType = "Decimal")]
        public decimal CitoAmount
        {
            get { return _CitoAmount; }
            set { _CitoAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "CitoDiscAmount", DataType = "Decimal")]
        public decimal CitoDiscAmount
        {
            get { return _CitoDiscAmount; }
            set { _CitoDiscAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "CitoDeductAmount", DataType = "Decimal")]
        public decimal CitoDeductAmount
        {
            get { return _CitoDeductAmount; }
            set { _CitoDeductAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "ComplicationAmount", DataType = "Decimal")]
        public decimal ComplicationAmount
        {
            get { return _ComplicationAmount; }
            set { _ComplicationAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "ComplicationDiscAmount", DataType = "Decimal")]
        public decimal ComplicationDiscAmount
        {
            get { return _ComplicationDiscAmount; }
            set { _ComplicationDiscAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "ComplicationDeducAmount", DataType = "Decimal")]
        public decimal ComplicationDeducAmount
        {
            get { return _ComplicationDeducAmount; }
            set { _ComplicationDeducAmount = value; }
        }

        /// <summary>
        /// Both bill amounts are plain decimals with no sign or range check, so zero or negative
        /// values are kept as set.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "PatientBillAmount", DataType = "Decimal")]
        public decimal PatientBillAmount
        {
            get { return _PatientBillAmount; }
            set { _PatientBillAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "PayerBillAmount", DataType = "Decimal")]
        public decimal PayerBillAmount
        {
            get { return _PayerBillAmount; }
            set { _PayerBillAmount = value; }
        }

        /// <summary>
        /// Int32-typed flag; the DataType string Int32 matches the int property, so changing the
        /// property to bool also means changing this string to Boolean.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "IsVariablePrice", DataType = "Int32")]
        public int IsVariablePrice
        {
            get { return _IsVariablePrice; }
            set { _IsVariablePrice = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "IsFreeOfCharge", DataType = "Int32")]
        public int IsFreeOfCharge
        {
            get { return _IsFreeOfCharge; }
            set { _IsFreeOfCharge = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "IsApproved", DataType = "Int32")]
        public int IsApproved
        {
            get { return _IsApproved; }
            set { _IsApproved = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "UpdatedDate", DataType = "DateTime")]
        public DateTime UpdatedDate
        {
            get { return _UpdatedDate; }
            set { _UpdatedDate = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "UpdatedBy", DataType = "String")]
        public string UpdatedBy
        {
            get { return _UpdatedBy; }
            set { _UpdatedBy = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "PaymentNo1", DataType = "String")]
        public string PaymentNo1
        {
            get { return _PaymentNo1; }
            set { _PaymentNo1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "PaymentNo2", DataType = "String")]
        public string PaymentNo2
        {
            get { return _PaymentNo2; }
            set { _PaymentNo2 = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "PaymentNo3", DataType = "String")]
        public string PaymentNo3
        {
            get { return _PaymentNo3; }
            set { _PaymentNo3 = value; }
        }

        /// <summary>
        /// IsUsePhysician is the only bool in this class and the only one here whose DataType is
        /// Boolean; the other Is flags are Int32.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "IsUsePhysician", DataType = "Boolean")]
        public bool IsUsePhysician
        {
            get { return _IsUsePhysician; }
            set { _IsUsePhysician = value; }
        }

        /// <summary>
        /// Result has no length or format constraint in this class; any string, including null, is
        /// stored as given.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "Result", DataType = "String")]
        public string Result
        {
            get { return _Result; }
            set { _Result = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "Result2", DataType = "String")]
        public string Result2
        {
            get { return _Result2; }
            set { _Result2 = value; }
        }



        #endregion
    }

    #endregion

    #region vMedicalDiagnosticUnit
    /// <summary>
    /// A standalone record with no base class. It pairs a diagnostic unit code and name with code
    /// and name pairs for a pharmacy warehouse and location and a logistic warehouse and location,
    /// plus an active flag. Its eleven private fields are what binary serialization stores under
    /// [Serializable].
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.Table(Name = "vMedicalDiagnosticUnit")]
    public class vMedicalDiagnosticUnit
    {
        #region Private Members

        /// <summary>
        /// Each code field has a matching name field, and the two are set independently. Assigning
        /// a code does not look up or change its name, so a code and name pair can disagree.
        /// </summary>
        private string _MedicalDiagnosticUnitCode;
        private string _MedicalDiagnosticUnitName;
        /// <summary>
        /// The pharmacy and logistic groups are parallel pairs of warehouse and location fields.
        /// Nothing here requires a location to belong to the warehouse beside it.
        /// </summary>
        private string _PharmacyWarehouseCode;
        private string _PharmacyWarehouseName;
        private string _PharmacyLocationCode;
        private string _PharmacyLocationName;
        private string _LogisticWarehouseCode;
        private string _LogisticWarehouseName;
        private string _LogisticLocationCode;
        private string _LogisticLocationName;
        /// <summary>
        /// _IsActive defaults to false, so an instance built without setting it reads as inactive.
        /// </summary>
        private bool _IsActive;

        #endregion

        #region Public Properties

        /// <summary>
        /// MedicalDiagnosticUnitCode is only stored; this class does not enforce uniqueness or a
        /// non-empty value.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "MedicalDiagnosticUnitCode", DataType = "String")]
        public string MedicalDiagnosticUnitCode
        {
            get { return _MedicalDiagnosticUnitCode; }
            set { _MedicalDiagnosticUnitCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "MedicalDiagnosticUnitName", DataType = "String")]
        public string MedicalDiagnosticUnitName
        {
            get { return _MedicalDiagnosticUnitName; }
            set { _MedicalDiagnosticUnitName = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "PharmacyWarehouseCode", DataType = "String")]
        public string PharmacyWarehouseCode
        {
            get { return _PharmacyWarehouseCode; }
            set { _PharmacyWarehouseCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "PharmacyWarehouseName", DataType = "String")]
        public string PharmacyWarehouseName
        {
            get { return _PharmacyWarehouseName; }
            set { _PharmacyWarehouseName = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "PharmacyLocationCode", DataType = "String")]
        public string PharmacyLocationCode
        {
            get { return _PharmacyLocationCode; }
            set { _PharmacyLocationCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "PharmacyLocationName", DataType = "String")]
        public string PharmacyLocationName
        {
            get { return _PharmacyLocationName; }
            set { _PharmacyLocationName = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "LogisticWarehouseCode", DataType = "String")]
        public string LogisticWarehouseCode
        {
            get { return _LogisticWarehouseCode; }
            set { _LogisticWarehouseCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "LogisticWarehouseName", DataType = "String")]
        public string LogisticWarehouseName
        {
            get { return _LogisticWarehouseName; }
            set { _LogisticWarehouseName = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "LogisticLocationCode", DataType = "String")]
        public string LogisticLocationCode
        {
            get { return _LogisticLocationCode; }
            set { _LogisticLocationCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "LogisticLocationName", DataType = "String")]
        public string LogisticLocationName
        {
            get { return _LogisticLocationName; }
            set { _LogisticLocationName = value; }
        }

        /// <summary>
        /// The only non-string column in this class, typed bool with DataType Boolean.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "IsActive", DataType = "Boolean")]
        public bool IsActive
        {
            get { return _IsActive; }
            set { _IsActive = value; }
        }
        #endregion
    }

    #endregion

    #region vNeoNatalRI

    /// <summary>
    /// A standalone record that holds a mother's and a baby's identifiers side by side in one
    /// instance, rather than as two linked objects. It has thirteen private fields, which are what
    /// binary serialization stores under [Serializable].
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.Table(Name = "vNeoNatalRI")]
    public class vNeoNatalRI
    {
        #region Private Members

        /// <summary>
        /// Mother and baby each carry a registration number, a medical number and a name as
        /// separate strings. Nothing here links the baby fields to the mother fields beyond sharing
        /// one instance, and no field is checked against another.
        /// </summary>
        private string _MotherRegistrationNo;
        private string _MotherMedicalNo;
        private string _MotherName;
        private string _BabyRegistrationNo;
        private string _BabyMedicalNo;
        private string _BabyName;
        /// <summary>
        /// _BabyDateOfBirth and _BabyDateOfBirthText are set independently, and the text is never
        /// produced from the DateTime, so the two can differ. The DateTime reads DateTime.MinValue
        /// when unset, while the text reads null.
        /// </summary>
        private DateTime _BabyDateOfBirth;
        private string _BabyDateOfBirthText;
        /// <summary>
        /// _BornTime is a string separate from _BabyDateOfBirth, so the time of birth is not part
        /// of that DateTime value unless the data put it there.
        /// </summary>
        private string _BornTime;
        private string _BabyGender;
        /// <summary>
        /// _BabyWeight and _BabyLength are decimal with no unit in the type. The class keeps
        /// whatever number is set, including zero or negative values.
        /// </summary>
        private decimal _BabyWeight;
        private decimal _BabyLength;
        private string _BornCondition;
        
        #endregion  

        #region Public Properties

        [DRAVANIX.Data.Core.Dal.Column(Name = "MotherRegistrationNo", DataType = "String")]
        public string MotherRegistrationNo
        {
            get { return _MotherRegistrationNo; }
            set { _MotherRegistrationNo = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "MotherMedicalNo", DataType = "String")]
        public string MotherMedicalNo
        {
            get { return _MotherMedicalNo; }
            set { _MotherMedicalNo = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "MotherName", DataType = "String")]
        public string MotherName
        {
            get { return _MotherName; }
            set { _MotherName = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "BabyRegistrationNo", DataType = "String")]
        public string BabyRegistrationNo
        {
            get { return _BabyRegistrationNo; }
            set { _BabyRegistrationNo = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "BabyMedicalNo", DataType = "String")]
        public string BabyMedicalNo
        {
            get { return _BabyMedicalNo; }
            set { _BabyMedicalNo = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "BabyName", DataType = "String")]
        public string BabyName
        {
            get { return _BabyName; }
            set { _BabyName = value; }
        }

        /// <summary>
        /// Non-nullable, so an unset date of birth cannot be told apart from DateTime.MinValue by
        /// this property alone.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "BabyDateOfBirth", DataType = "DateTime")]
        public DateTime BabyDateOfBirth
        {
            get { return _BabyDateOfBirth; }
            set { _BabyDateOfBirth = value; }
        }

        /// <summary>
        /// BabyDateOfBirthText is only stored, never parsed, so it need not be a valid date string.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "BabyDateOfBirthText", DataType = "String")]
        public string BabyDateOfBirthText
        {
            get { return _BabyDateOfBirthText; }
            set { _BabyDateOfBirthText = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "BornTime", DataType = "String")]
        public string BornTime
        {
            get { return _BornTime; }
            set { _BornTime = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "BabyGender", DataType = "String")]
        public string BabyGender
        {
            get { return _BabyGender; }
            set { _BabyGender = value; }
        }

        /// <summary>
        /// Typed decimal with DataType Decimal, matching BabyLength; a change to one property's
        /// type does not carry over to the other.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "BabyWeight", DataType = "Decimal")]
        public decimal BabyWeight
        {
            get { return _BabyWeight; }
            set { _BabyWeight = value; }
        }

        [DRAVANIX.Data.Core.Dal.Column(Name = "BabyLength", DataType = "Decimal")]
        public decimal BabyLength
        {
            get { return _BabyLength; }
            set { _BabyLength = value; }
        }

        /// <summary>
        /// BornCondition is a free string with no constraint in this class; null is kept as given.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name = "BornCondition", DataType = "String")]
        public string BornCondition
        {
            get { return _BornCondition; }
            set { _BornCondition = value; }
        }
        
        #endregion
    }

    #endregion

}
