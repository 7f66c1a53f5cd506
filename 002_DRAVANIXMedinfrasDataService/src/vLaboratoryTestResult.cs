/*
 * Holds one flattened laboratory result row for the vLaboratoryTestResult view, with patient,
 * registration, unit, transaction, ordered item, test fraction, reference range and result values
 * side by side. Each stored value sits in a private field behind a plain get/set property tagged
 * with its column name, so the properties can be filled one by one in any order. Computed
 * read-only properties build a unit label, a full patient name, and an age split into years,
 * months and days from DateOfBirth to RegistrationDate. They read the stored values each time they
 * are called, so they only give meaningful results once the row is filled. The three age
 * properties repeat the same borrow steps, so they agree only while they are edited together.
 */
using System;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Data.Core.Domain;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// The Table attribute ties the class to the vLaboratoryTestResult name, and Serializable lets
    /// instances go through .NET serialization.
    /// </summary>
    [Serializable]
    [Table(Name = "vLaboratoryTestResult")]
    public class vLaboratoryTestResult
    {
        /// <summary>
        /// No field has an initializer and there is no constructor, so unset values keep the type
        /// defaults: null strings, zero numbers and DateTime.MinValue dates.
        /// </summary>
        private string _AdmissionSourceCode;
        private string _AdmissionSource;
        private string _MedicalNo;
        private string _FirstName;
        private string _LastName;
        private string _Gender;
        /// <summary>
        /// Only DateOfBirth and RegistrationDate feed the age properties below; a date left unset
        /// stays at DateTime.MinValue and the ages are then worked out from that value.
        /// </summary>
        private DateTime _DateOfBirth;
        private string _Address1;
        private string _Address2;
        private string _Payer;
        private DateTime _RegistrationDate;
        private string _RegistrationNo;
        /// <summary>
        /// The registration time is kept as text, apart from RegistrationDate, and nothing here
        /// combines the two.
        /// </summary>
        private string _RegistrationTime;
        private string _ServiceUnitCode;
        private string _ServiceUnitName;
        private string _BedNumber;
        private DateTime _TransactionDate;
        private string _TransactionNo;
        private string _Physician;
        private string _TransactionPhysician;
        private string _ItemGroupCode;
        private string _ItemGroupName;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// ItemQty is decimal, so fractional quantities are held without binary rounding.
        /// </summary>
        private decimal _ItemQty;
        private string _FractionCode;
        private string _FractionName;
        private string _FractionName2;
        /// <summary>
        /// The range bounds and the standard value are stored as text, so comparing them with
        /// NumValue needs a parse first.
        /// </summary>
        private string _Minimum;
        private string _Maximum;
        private string _StandardValue;
        /// <summary>
        /// A result is carried both as text here and as a number in NumValue; nothing in this class
        /// chooses between them.
        /// </summary>
        private string _CharValue;
        private Double _NumValue;
        /// <summary>
        /// These four age fields are separate from the computed age properties below, which never
        /// read them.
        /// </summary>
        private string _MinAge;
        private string _MaxAge;
        private string _AgeCode;
        private string _AgeName;
        private string _TestCode;
        private string _TestName;
        private string _TestName2;
        private string _Unit;
        private string _Metode;


        [Column(Name = "AdmissionSourceCode", DataType = DataType.String)]
        public string AdmissionSourceCode
        {
            get { return _AdmissionSourceCode; }
            set { _AdmissionSourceCode = value; }
        }

        [Column(Name = "AdmissionSource", DataType = DataType.String)]
        public string AdmissionSource
        {
            get { return _AdmissionSource; }
            set { _AdmissionSource = value; }
        }

        [Column(Name = "MedicalNo", DataType = DataType.String)]
        public string MedicalNo
        {
            get { return _MedicalNo; }
            set { _MedicalNo = value; }
        }

        [Column(Name = "FirstName", DataType = DataType.String)]
        public string FirstName
        {
            get { return _FirstName; }
            set { _FirstName = value; }
        }

        [Column(Name = "LastName", DataType = DataType.String)]
        public string LastName
        {
            get { return _LastName; }
            set { _LastName = value; }
        }

        [Column(Name = "Gender", DataType = DataType.String)]
        public string Gender
        {
            get { return _Gender; }
            set { _Gender = value; }
        }

        [Column(Name = "DateOfBirth", DataType = "DateTime")]
        public DateTime DateOfBirth
        {
            get { return _DateOfBirth; }
            set { _DateOfBirth = value; }
        }

        [Column(Name = "Address1", DataType = DataType.String)]
        public string Address1
        {
            get { return _Address1; }
            set { _Address1 = value; }
        }

        [Column(Name = "Address2", DataType = DataType.String)]
        public string Address2
        {
            get { return _Address2; }
            set { _Address2 = value; }
        }

        [Column(Name = "Payer", DataType = DataType.String)]
        public string Payer
        {
            get { return _Payer; }
            set { _Payer = value; }
        }

        [Column(Name = "RegistrationDate", DataType = "DateTime")]
        public DateTime RegistrationDate
        {
            get { return _RegistrationDate; }
            set { _RegistrationDate = value; }
        }

        [Column(Name = "RegistrationNo", DataType = DataType.String)]
        public string RegistrationNo
        {
            get { return _RegistrationNo; }
            set { _RegistrationNo = value; }
        }

        [Column(Name = "RegistrationTime", DataType = DataType.String)]
        public string RegistrationTime
        {
            get { return _RegistrationTime; }
            set { _RegistrationTime = value; }
        }

        [Column(Name = "ServiceUnitCode", DataType = DataType.String)]
        public string ServiceUnitCode
        {
            get { return _ServiceUnitCode; }
            set { _ServiceUnitCode = value; }
        }

        [Column(Name = "ServiceUnitName", DataType = DataType.String)]
        public string ServiceUnitName
        {
            get { return _ServiceUnitName; }
            set { _ServiceUnitName = value; }
        }

        [Column(Name = "BedNumber", DataType = DataType.String)]
        public string BedNumber
        {
            get { return _BedNumber; }
            set { _BedNumber = value; }
        }

        [Column(Name = "TransactionDate", DataType = "DateTime")]
        public DateTime TransactionDate
        {
            get { return _TransactionDate; }
            set { _TransactionDate = value; }
        }

        [Column(Name = "TransactionNo", DataType = DataType.String)]
        public string TransactionNo
        {
            get { return _TransactionNo; }
            set { _TransactionNo = value; }
        }

        [Column(Name = "Physician", DataType = DataType.String)]
        public string Physician
        {
            get { return _Physician; }
            set { _Physician = value; }
        }

        [Column(Name = "TransactionPhysician", DataType = DataType.String)]
        public string TransactionPhysician
        {
            get { return _TransactionPhysician; }
            set { _TransactionPhysician = value; }
        }

        [Column(Name = "ItemGroupCode", DataType = DataType.String)]
        public string ItemGroupCode
        {
            get { return _ItemGroupCode; }
            set { _ItemGroupCode = value; }
        }

        [Column(Name = "ItemGroupName", DataType = DataType.String)]
        public string ItemGroupName
        {
            get { return _ItemGroupName; }
            set { _ItemGroupName = value; }
        }

        [Column(Name = "ItemCode", DataType = DataType.String)]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }

        [Column(Name = "ItemName", DataType = DataType.String)]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }

        [Column(Name = "ItemQty", DataType = DataType.Decimal)]
        public decimal ItemQty
        {
            get { return _ItemQty; }
            set { _ItemQty = value; }
        }

        [Column(Name = "FractionCode", DataType = DataType.String)]
        public string FractionCode
        {
            get { return _FractionCode; }
            set { _FractionCode = value; }
        }

        [Column(Name = "FractionName", DataType = DataType.String)]
        public string FractionName
        {
            get { return _FractionName; }
            set { _FractionName = value; }
        }

        [Column(Name = "FractionName2", DataType = DataType.String)]
        public string FractionName2
        {
            get { return _FractionName2; }
            set { _FractionName2 = value; }
        }

        [Column(Name = "Minimum", DataType = DataType.String)]
        public string Minimum
        {
            get { return _Minimum; }
            set { _Minimum = value; }
        }

        [Column(Name = "Maximum", DataType = DataType.String)]
        public string Maximum
        {
            get { return _Maximum; }
            set { _Maximum = value; }
        }

        [Column(Name = "StandardValue", DataType = DataType.String)]
        public string StandardValue
        {
            get { return _StandardValue; }
            set { _StandardValue = value; }
        }

        [Column(Name = "CharValue", DataType = DataType.String)]
        public string CharValue
        {
            get { return _CharValue; }
            set { _CharValue = value; }
        }

        [Column(Name = "NumValue", DataType = DataType.Double)]
        public double NumValue
        {
            get { return _NumValue; }
            set { _NumValue = value; }
        }

        [Column(Name = "MinAge", DataType = DataType.String)]
        public string MinAge
        {
            get { return _MinAge; }
            set { _MinAge = value; }
        }

        [Column(Name = "MaxAge", DataType = DataType.String)]
        public string MaxAge
        {
            get { return _MaxAge; }
            set { _MaxAge = value; }
        }

        [Column(Name = "AgeCode", DataType = DataType.String)]
        public string AgeCode
        {
            get { return _AgeCode; }
            set { _AgeCode = value; }
        }

        [Column(Name = "AgeName", DataType = DataType.String)]
        public string AgeName
        {
            get { return _AgeName; }
            set { _AgeName = value; }
        }

        [Column(Name = "TestCode", DataType = DataType.String)]
        public string TestCode
        {
            get { return _TestCode; }
            set { _TestCode = value; }
        }

        [Column(Name = "TestName", DataType = DataType.String)]
        public string TestName
        {
            get { return _TestName; }
            set { _TestName = value; }
        }

        [Column(Name = "TestName2", DataType = DataType.String)]
        public string TestName2
        {
            get { return _TestName2; }
            set { _TestName2 = value; }
        }

        [Column(Name = "Unit", DataType = DataType.String)]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }

        [Column(Name = "Metode", DataType = DataType.String)]
        public string Metode
        {
            get { return _Metode; }
            set { _Metode = value; }
        }

        /// <summary>
        /// Builds a location label for the row, choosing the format by AdmissionSourceCode.
        /// </summary>
        public string UnitForLabel
        {
            get
            {
                // A switch on a null string matches no case, so a null code drops to the fallback.
                switch (AdmissionSourceCode)
                {
                    case "RI":
                        // For example code W1, name Ward A and bed 12 give "(W1) Ward A / 12"; a
                        // null part is formatted as an empty string, leaving "(W1) Ward A / " when
                        // BedNumber is null.
                        return string.Format("({0}) {1} / {2}", ServiceUnitCode, ServiceUnitName, BedNumber);
                }
                // Every code other than RI returns AdmissionSource alone, or an empty string when
                // that is null.
                return string.Format("{0}", AdmissionSource);
            }
        }

        public string PatientName
        {
            // Joins with one space, so a null or empty LastName leaves a trailing space and a null
            // FirstName a leading one.
            get { return string.Format("{0} {1}", FirstName, LastName); }
        }

        /// <summary>
        /// Returns only the day remainder of the age, not the total number of days lived; it is the
        /// same days figure the months and years properties reach with the same steps.
        /// </summary>
        public int AgeInDaysByRegistrationDate
        {
            get 
            {
                int ageDays, ageMonths, ageYears;
                // Each calendar part is subtracted on its own; a negative day difference means the
                // birth day of month has not yet come round in the registration month.
                ageDays = RegistrationDate.Day - DateOfBirth.Day;
                ageMonths = RegistrationDate.Month - DateOfBirth.Month;
                ageYears = RegistrationDate.Year - DateOfBirth.Year;

                if (ageDays < 0)
                {
                    // RegistrationDate.AddDays(-RegistrationDate.Day) lands on the last day of the
                    // previous month, so its Day is that month's length. Born 20 Jan, registered
                    // 10 Mar in a non-leap year: 10 - 20 = -10, 20 < 28, so 28 is added, giving
                    // 18. Born 31 Jan instead: 10 - 31 = -21, 31 >= 28, so 31 is added, giving 10.
                    if (DateOfBirth.Day >= RegistrationDate.AddDays(-RegistrationDate.Day).Day)
                        ageDays += DateOfBirth.Day;
                    else
                        ageDays += RegistrationDate.AddDays(-RegistrationDate.Day).Day;
                }
                // The result is never negative: it is the plain difference when that is not
                // negative, otherwise the registration day, or the difference plus the previous
                // month's length.
                return ageDays;
            }
        }

        /// <summary>
        /// Gives the months part of the age after the days borrow; born 20 Jan and registered 10
        /// Mar it returns 1 (3 - 1 = 2, less one for the borrowed month).
        /// </summary>
        public int AgeInMonthsByRegistrationDate
        {
            get
            {
                int ageDays, ageMonths, ageYears;
                ageDays = RegistrationDate.Day - DateOfBirth.Day;
                ageMonths = RegistrationDate.Month - DateOfBirth.Month;
                ageYears = RegistrationDate.Year - DateOfBirth.Year;

                if (ageDays < 0)
                {
                    if (DateOfBirth.Day >= RegistrationDate.AddDays(-RegistrationDate.Day).Day)
                        ageDays += DateOfBirth.Day;
                    else
                        ageDays += RegistrationDate.AddDays(-RegistrationDate.Day).Day;

                    // Borrowing days takes one month from the month count, as in a subtraction
                    // with carry.
                    ageMonths--;
                }

                // A negative month count means the birthday month has not been reached in the
                // registration year, so twelve months are borrowed from the years.
                if (ageMonths < 0)
                {
                    ageMonths += 12;
                    ageYears--;
                }

                // Always in 0..11: the month difference runs from -11 to 11, the days borrow can
                // lower it to -12, and adding 12 lifts any negative value into range.
                return ageMonths;
            }
        }

        /// <summary>
        /// Completed years at registration: born 15 Aug 2010, registered 10 Mar 2024 gives days 10
        /// - 15 + 29 = 24 (February 2024 has 29 days), months 3 - 8 - 1 = -6 then 6, and years 2024
        /// - 2010 - 1 = 13.
        /// </summary>
        public int AgeInYearsByRegistrationDate
        {
            get
            {
                int ageDays, ageMonths, ageYears;
                ageDays = RegistrationDate.Day - DateOfBirth.Day;
                ageMonths = RegistrationDate.Month - DateOfBirth.Month;
                ageYears = RegistrationDate.Year - DateOfBirth.Year;

                if (ageDays < 0)
                {
                    if (DateOfBirth.Day >= RegistrationDate.AddDays(-RegistrationDate.Day).Day)
                        ageDays += DateOfBirth.Day;
                    else
                        ageDays += RegistrationDate.AddDays(-RegistrationDate.Day).Day;

                    // The days borrow must run before the month check, since it can turn a month
                    // difference of 0 into -1 and so cost a year; born 15 Mar 2010 and registered
                    // 10 Mar 2024 gives 13, not 14.
                    ageMonths--;
                }

                if (ageMonths < 0)
                {
                    ageMonths += 12;
                    // This is the only step that changes the year figure, and each negative month
                    // count lowers it by exactly one.
                    ageYears--;
                }

                // The figure is a completed-years count only while DateOfBirth is on or before
                // RegistrationDate; a later birth date makes it negative.
                return ageYears;
            }
        }

    }
}
