/*
 * Holds one row of pharmacy revenue data: the Table and ColumnAttribute annotations name the
 * source vPharmacyRevenue and, for each mapped property, a column name and a declared type string,
 * and every mapped property just stores and returns its private backing field. On top of those
 * fields sit four read-only members with no ColumnAttribute: TotalBayar multiplies item quantity
 * by item price, and the three age properties each run the same day, month and year borrowing
 * calculation from DateOfBirth to RegistrationDate and return one part of it. The computed members
 * read the fields on every call, so they reflect whatever values were last set.
 */
using System;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Common;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vPharmacyRevenue")]
    public class vPharmacyRevenue
    {
        #region Variable Declaration
        private string _PaymentNo;
        private string _PresciptionNo;
        private DateTime _PaymentDate;
        /// <summary>
        /// Mapped as its own column; no code here derives it from _PaymentDate or keeps the two
        /// consistent.
        /// </summary>
        private string _PaymentDateText;
        /// <summary>
        /// Payment amounts come in five numbered slots, while the Card, Cardno and Bank fields
        /// below come in four each; nothing in this class pairs the slots up or adds the amounts
        /// together.
        /// </summary>
        private decimal _PaymentAmount1;
        private decimal _PaymentAmount2;
        private decimal _PaymentAmount3;
        private decimal _PaymentAmount4;
        private decimal _PaymentAmount5;
        private string _Card1;
        private string _Card2;
        private string _Card3;
        private string _Card4;
        private string _Cardno1;
        private string _Cardno2;
        private string _Cardno3;
        private string _Cardno4;
        private string _Bank1;
        private string _Bank2;
        private string _Bank3;
        private string _Bank4;
        private string _clock;
        /// <summary>
        /// _Discount is stored alongside the amounts, but TotalBayar does not subtract it.
        /// </summary>
        private decimal _Discount;
        private DateTime _UpdatedDate;
        private string _UpdatedBy;
        private bool _IsVoid;
        private string _RegistrationNo;
        private string _MedicalNo;
        private string _FirstName;
        private string _LastName;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// Quantity and price are double, unlike the decimal money fields above, which is why
        /// TotalBayar converts both to decimal before multiplying.
        /// </summary>
        private double _ItemQty;
        private double _ItemPrice;
        private string _ItemUnit;
        private string _Gender;
        /// <summary>
        /// DateOfBirth and RegistrationDate are the only inputs to the three age properties; if
        /// either was never set it holds DateTime.MinValue, and the age arithmetic runs on that
        /// value unchanged.
        /// </summary>
        private DateTime _DateOfBirth;
        private DateTime _RegistrationDate;
        private string _payer;
        private string _Doctor;
        #endregion

        #region Getter/Setter
        /// <summary>
        /// Every annotated property from here to Doctor stores and returns its backing field with
        /// no validation, trimming or conversion.
        /// </summary>
        [ColumnAttribute(Name = "PaymentNo", DataType = "String")]
        public string PaymentNo
        {
            get { return _PaymentNo; }
            set { _PaymentNo = value; }
        }

        [ColumnAttribute(Name = "PresciptionNo", DataType = "String")]
        public string PresciptionNo
        {
            get { return _PresciptionNo; }
            set { _PresciptionNo = value; }
        }

        [ColumnAttribute(Name = "PaymentDate", DataType = "DateTime")]
        public DateTime PaymentDate
        {
            get { return _PaymentDate; }
            set { _PaymentDate = value; }
        }

        [ColumnAttribute(Name = "PaymentDateText", DataType = "String")]
        public string PaymentDateText
        {
            get { return _PaymentDateText; }
            set { _PaymentDateText = value; }
        }

        [ColumnAttribute(Name = "PaymentAmount1", DataType = "Decimal")]
        public decimal PaymentAmount1
        {
            get { return _PaymentAmount1; }
            set { _PaymentAmount1 = value; }
        }

        [ColumnAttribute(Name = "PaymentAmount2", DataType = "Decimal")]
        public decimal PaymentAmount2
        {
            get { return _PaymentAmount2; }
            set { _PaymentAmount2 = value; }
        }

        [ColumnAttribute(Name = "PaymentAmount3", DataType = "Decimal")]
        public decimal PaymentAmount3
        {
            get { return _PaymentAmount3; }
            set { _PaymentAmount3 = value; }
        }

        [ColumnAttribute(Name = "PaymentAmount4", DataType = "Decimal")]
        public decimal PaymentAmount4
        {
            get { return _PaymentAmount4; }
            set { _PaymentAmount4 = value; }
        }

        [ColumnAttribute(Name = "PaymentAmount5", DataType = "Decimal")]
        public decimal PaymentAmount5
        {
            get { return _PaymentAmount5; }
            set { _PaymentAmount5 = value; }
        }

        [ColumnAttribute(Name = "Card1", DataType = "String")]
        public string Card1
        {
            get { return _Card1; }
            set { _Card1 = value; }
        }

        [ColumnAttribute(Name = "Card2", DataType = "String")]
        public string Card2
        {
            get { return _Card2; }
            set { _Card2 = value; }
        }

        [ColumnAttribute(Name = "Card3", DataType = "String")]
        public string Card3
        {
            get { return _Card3; }
            set { _Card3 = value; }
        }

        [ColumnAttribute(Name = "Card4", DataType = "String")]
        public string Card4
        {
            get { return _Card4; }
            set { _Card4 = value; }
        }

        [ColumnAttribute(Name = "Cardno1", DataType = "String")]
        public string Cardno1
        {
            get { return _Cardno1; }
            set { _Cardno1 = value; }
        }

        [ColumnAttribute(Name = "Cardno2", DataType = "String")]
        public string Cardno2
        {
            get { return _Cardno2; }
            set { _Cardno2 = value; }
        }

        [ColumnAttribute(Name = "Cardno3", DataType = "String")]
        public string Cardno3
        {
            get { return _Cardno3; }
            set { _Cardno3 = value; }
        }

        [ColumnAttribute(Name = "Cardno4", DataType = "String")]
        public string Cardno4
        {
            get { return _Cardno4; }
            set { _Cardno4 = value; }
        }

        [ColumnAttribute(Name = "Bank1", DataType = "String")]
        public string Bank1
        {
            get { return _Bank1; }
            set { _Bank1 = value; }
        }

        [ColumnAttribute(Name = "Bank2", DataType = "String")]
        public string Bank2
        {
            get { return _Bank2; }
            set { _Bank2 = value; }
        }

        [ColumnAttribute(Name = "Bank3", DataType = "String")]
        public string Bank3
        {
            get { return _Bank3; }
            set { _Bank3 = value; }
        }

        [ColumnAttribute(Name = "Bank4", DataType = "String")]
        public string Bank4
        {
            get { return _Bank4; }
            set { _Bank4 = value; }
        }

        [ColumnAttribute(Name = "clock", DataType = "String")]
        public string clock
        {
            get { return _clock; }
            set { _clock = value; }
        }

        [ColumnAttribute(Name = "Discount", DataType = "Decimal")]
        public decimal Discount
        {
            get { return _Discount; }
            set { _Discount = value; }
        }

        [ColumnAttribute(Name = "UpdatedDate", DataType = "DateTime")]
        public DateTime UpdatedDate
        {
            get { return _UpdatedDate; }
            set { _UpdatedDate = value; }
        }

        [ColumnAttribute(Name = "UpdatedBy", DataType = "String")]
        public string UpdatedBy
        {
            get { return _UpdatedBy; }
            set { _UpdatedBy = value; }
        }

        [ColumnAttribute(Name = "IsVoid", DataType = "Boolean")]
        public bool IsVoid
        {
            get { return _IsVoid; }
            set { _IsVoid = value; }
        }

        [ColumnAttribute(Name = "RegistrationNo", DataType = "String")]
        public string RegistrationNo
        {
            get { return _RegistrationNo; }
            set { _RegistrationNo = value; }
        }

        [ColumnAttribute(Name = "MedicalNo", DataType = "String")]
        public string MedicalNo
        {
            get { return _MedicalNo; }
            set { _MedicalNo = value; }
        }

        [ColumnAttribute(Name = "FirstName", DataType = "String")]
        public string FirstName
        {
            get { return _FirstName; }
            set { _FirstName = value; }
        }

        [ColumnAttribute(Name = "LastName", DataType = "String")]
        public string LastName
        {
            get { return _LastName; }
            set { _LastName = value; }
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

        [ColumnAttribute(Name = "ItemQty", DataType = "Double")]
        public double ItemQty
        {
            get { return _ItemQty; }
            set { _ItemQty = value; }
        }

        [ColumnAttribute(Name = "ItemPrice", DataType = "Double")]
        public double ItemPrice
        {
            get { return _ItemPrice; }
            set { _ItemPrice = value; }
        }

        [ColumnAttribute(Name = "ItemUnit", DataType = "String")]
        public string ItemUnit
        {
            get { return _ItemUnit; }
            set { _ItemUnit = value; }
        }

        [ColumnAttribute(Name = "Gender", DataType = "String")]
        public string Gender
        {
            get { return _Gender; }
            set { _Gender = value; }
        }

        [ColumnAttribute(Name = "DateOfBirth", DataType = "DateTime")]
        public DateTime DateOfBirth
        {
            get { return _DateOfBirth; }
            set { _DateOfBirth = value; }
        }

        [ColumnAttribute(Name = "RegistrationDate", DataType = "DateTime")]
        public DateTime RegistrationDate
        {
            get { return _RegistrationDate; }
            set { _RegistrationDate = value; }
        }

        [ColumnAttribute(Name = "payer", DataType = "String")]
        public string payer
        {
            get { return _payer; }
            set { _payer = value; }
        }

        [ColumnAttribute(Name = "Doctor", DataType = "String")]
        public string Doctor
        {
            get { return _Doctor; }
            set { _Doctor = value; }
        }

        /// <summary>
        /// Has no setter and no ColumnAttribute; it computes the line total as ItemQty times
        /// ItemPrice, so for example 2.5 × 4000 gives 10000.
        /// </summary>
        public decimal TotalBayar
        {
            // Convert.ToDecimal on a double keeps at most 15 significant digits and throws
            // OverflowException when the value is NaN, infinite or outside the decimal range, so
            // unusual quantities or prices surface here as exceptions.
            get { return Convert.ToDecimal(ItemQty) * Convert.ToDecimal(ItemPrice); }

        }

        /// <summary>
        /// Returns only the day part of the age: the day-of-month difference, borrowed from the
        /// month before RegistrationDate when negative. Example: born 20 January and registered 5
        /// March in a non-leap year gives 5 − 20 = −15; February has 28 days and 20 &lt; 28, so the
        /// result is −15 + 28 = 13.
        /// </summary>
        public int AgeInDaysByRegistrationDate
        {
            get
            {
                int ageDays, ageMonths, ageYears;
                ageDays = RegistrationDate.Day - DateOfBirth.Day;
                ageMonths = RegistrationDate.Month - DateOfBirth.Month;
                ageYears = RegistrationDate.Year - DateOfBirth.Year;

                if (ageDays < 0)
                {
                    // RegistrationDate.AddDays(-RegistrationDate.Day) lands on the last day of the
                    // previous month, so its Day is that month's length. When the birth day is at
                    // least that length, the birth day is added instead: born 31 January and
                    // registered 5 March (non-leap) gives 5 − 31 = −26; 31 ≥ 28, so −26 + 31 = 5.
                    if (DateOfBirth.Day >= (RegistrationDate.AddDays(-RegistrationDate.Day).Day))
                        ageDays += DateOfBirth.Day;
                    else
                        ageDays += RegistrationDate.AddDays(-RegistrationDate.Day).Day;
                }

                return ageDays;
            }
        }

        /// <summary>
        /// Returns the month part of the same age calculation used by the day and year properties:
        /// the month difference, reduced by one when the day part had to borrow, then wrapped into
        /// 0–11 by borrowing a year.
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
                    if (DateOfBirth.Day >= (RegistrationDate.AddDays(-RegistrationDate.Day).Day))
                        ageDays += DateOfBirth.Day;
                    else
                        ageDays += RegistrationDate.AddDays(-RegistrationDate.Day).Day;

                    // The day borrow took a month's worth of days, so one month is given up here;
                    // without it the age would be one month too high whenever the birth
                    // day-of-month has not yet been reached.
                    --ageMonths;
                }

                // Example: born 10 November 2000 and registered 15 March 2024 gives days 5 and
                // months 3 − 11 = −8, which becomes 4 with years 24 − 1 = 23.
                if (ageMonths < 0)
                {
                    ageMonths += 12;
                    --ageYears;
                }

                return ageMonths;
            }
        }

        /// <summary>
        /// Returns the year part of the same calculation; the year difference is reduced by one
        /// only when the month part went negative after any day borrow.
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
                    if (DateOfBirth.Day >= (RegistrationDate.AddDays(-RegistrationDate.Day).Day))
                        ageDays += DateOfBirth.Day;
                    else
                        ageDays += RegistrationDate.AddDays(-RegistrationDate.Day).Day;

                    --ageMonths;
                }

                if (ageMonths < 0)
                {
                    ageMonths += 12;
                    // Example: born 20 March 2000 and registered 5 March 2024 gives days −15, so
                    // months 0 − 1 = −1, which becomes 11 with years 24 − 1 = 23.
                    --ageYears;
                }

                return ageYears;
            }
        }
        #endregion
    }
}
