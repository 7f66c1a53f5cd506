/*
 * Holds one row of the vPharmacyPrescriptionSales table named in its Table attribute. Every
 * Column-attributed property is a plain get/set over a private field, so setting one column never
 * changes another. On top of those columns, three read-only properties split the patient's age at
 * RegistrationDate into years, months and days. Each of the three reruns the same day-then-month
 * borrow from DateOfBirth on its own. RFlagString turns IsPrescription into a display prefix.
 * Derived values are read from the stored fields on every call and nothing is cached, so they
 * always reflect the last values set.
 */
using System;
using System.Data.Common;
using System.Management;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    #region vPharmacyPrescriptionSales
	
    [Serializable]
    [DRAVANIX.Data.Core.Dal.Table(Name="vPharmacyPrescriptionSales")]
    public partial class vPharmacyPrescriptionSales
    {
        #region Private Members
        /// <summary>
        /// Each private field backs exactly one Column-attributed property below. Its C# type
        /// matches the DataType string in that attribute, so UsedQty is text while ChargeQty and
        /// DrugClassificationCode are doubles.
        /// </summary>
        private string _FacilityCode;
        private string _Facility;
        private string _PrescriptionNo;
        private DateTime _PrescriptionDate;
        private string _PrescriptionDateText;
        /// <summary>
        /// RegistrationDate and DateOfBirth are the only inputs of the three age properties. As
        /// DateTime value fields, they hold DateTime.MinValue until set.
        /// </summary>
        private DateTime _RegistrationDate;
        private string _OrderNo;
        private string _RegistrationNo;
        private string _MedicalNo;
        private string _FirstName;
        private string _LastName;
        private string _PhysicianCode;
        private string _PhysicianName;
        private string _PayerCode;
        private string _Payer;
        /// <summary>
        /// IsPrescription is also read by RFlagString.
        /// </summary>
        private bool _IsPrescription;
        private string _ItemCode;
        private string _ItemName;
        private string _UsedQty;
        private string _ItemUnit;
        private double _SalesPrice;
        private double _ChargeQty;
        private double _Amount;
        private double _Discount;
        private bool _IsFormularium;
        private double _DrugClassificationCode;
        private string _DrugClassificationName;
        private string _TherapyCode;
        private string _TherapyName;
        private string _DetailTherapyCode;
        private string _DetailTherapyName;
        private DateTime _DateOfBirth;
        private string _Gender;
        private Guid _Partof;
        private DateTime _InsertDate;
        private double _qtymissed;
        private string _EtiquetteCode;
        private string _EtiquetteName;
        private string _EtiquetteName2;
        #endregion

        /// <summary>
        /// The Column attribute ties the property to a column by Name and declares its DataType as
        /// a string. Name, DataType and the C# property type are written separately, so renaming or
        /// retyping one is not carried to the others; the same pattern repeats for every mapped
        /// property.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name="FacilityCode", DataType="String")]
        public string FacilityCode
        {
            get { return _FacilityCode; }
            set { _FacilityCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="Facility", DataType="String")]
        public string Facility
        {
            get { return _Facility; }
            set { _Facility = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PrescriptionNo", DataType="String")]
        public string PrescriptionNo
        {
            get { return _PrescriptionNo; }
            set { _PrescriptionNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PrescriptionDate", DataType="DateTime")]
        public DateTime PrescriptionDate
        {
            get { return _PrescriptionDate; }
            set { _PrescriptionDate = value; }
        }
        /// <summary>
        /// PrescriptionDateText is its own stored column; setting PrescriptionDate does not update
        /// it.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name="PrescriptionDateText", DataType="String")]
        public string PrescriptionDateText
        {
            get { return _PrescriptionDateText; }
            set { _PrescriptionDateText = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="RegistrationDate", DataType="DateTime")]
        public DateTime RegistrationDate
        {
            get { return _RegistrationDate; }
            set { _RegistrationDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="OrderNo", DataType="String")]
        public string OrderNo
        {
            get { return _OrderNo; }
            set { _OrderNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="RegistrationNo", DataType="String")]
        public string RegistrationNo
        {
            get { return _RegistrationNo; }
            set { _RegistrationNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="MedicalNo", DataType="String")]
        public string MedicalNo
        {
            get { return _MedicalNo; }
            set { _MedicalNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="FirstName", DataType="String")]
        public string FirstName
        {
            get { return _FirstName; }
            set { _FirstName = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="LastName", DataType="String")]
        public string LastName
        {
            get { return _LastName; }
            set { _LastName = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PhysicianCode", DataType="String")]
        public string PhysicianCode
        {
            get { return _PhysicianCode; }
            set { _PhysicianCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PhysicianName", DataType="String")]
        public string PhysicianName
        {
            get { return _PhysicianName; }
            set { _PhysicianName = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PayerCode", DataType="String")]
        public string PayerCode
        {
            get { return _PayerCode; }
            set { _PayerCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="Payer", DataType="String")]
        public string Payer
        {
            get { return _Payer; }
            set { _Payer = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="IsPrescription", DataType="Boolean")]
        public bool IsPrescription
        {
            get { return _IsPrescription; }
            set { _IsPrescription = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="ItemCode", DataType="String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="ItemName", DataType="String")]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }
        /// <summary>
        /// UsedQty is stored as text, unlike the numeric ChargeQty, so it cannot be added or
        /// compared as a number without parsing.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name="UsedQty", DataType="String")]
        public string UsedQty
        {
            get { return _UsedQty; }
            set { _UsedQty = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="ItemUnit", DataType="String")]
        public string ItemUnit
        {
            get { return _ItemUnit; }
            set { _ItemUnit = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="SalesPrice", DataType="Double")]
        public double SalesPrice
        {
            get { return _SalesPrice; }
            set { _SalesPrice = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="ChargeQty", DataType="Double")]
        public double ChargeQty
        {
            get { return _ChargeQty; }
            set { _ChargeQty = value; }
        }
        /// <summary>
        /// Amount and Discount are kept as set; no property here derives Amount from SalesPrice and
        /// ChargeQty.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name="Amount", DataType="Double")]
        public double Amount
        {
            get { return _Amount; }
            set { _Amount = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="Discount", DataType="Double")]
        public double Discount
        {
            get { return _Discount; }
            set { _Discount = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="IsFormularium", DataType="Boolean")]
        public bool IsFormularium
        {
            get { return _IsFormularium; }
            set { _IsFormularium = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="DrugClassificationCode", DataType="Double")]
        public double DrugClassificationCode
        {
            get { return _DrugClassificationCode; }
            set { _DrugClassificationCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="DrugClassificationName", DataType="String")]
        public string DrugClassificationName
        {
            get { return _DrugClassificationName; }
            set { _DrugClassificationName = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="TherapyCode", DataType="String")]
        public string TherapyCode
        {
            get { return _TherapyCode; }
            set { _TherapyCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="TherapyName", DataType="String")]
        public string TherapyName
        {
            get { return _TherapyName; }
            set { _TherapyName = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="DetailTherapyCode", DataType="String")]
        public string DetailTherapyCode
        {
            get { return _DetailTherapyCode; }
            set { _DetailTherapyCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="DetailTherapyName", DataType="String")]
        public string DetailTherapyName
        {
            get { return _DetailTherapyName; }
            set { _DetailTherapyName = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="DateOfBirth", DataType="DateTime")]
        public DateTime DateOfBirth
        {
            get { return _DateOfBirth; }
            set { _DateOfBirth = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="Gender", DataType="String")]
        public string Gender
        {
            get { return _Gender; }
            set { _Gender = value; }
        }
        /// <summary>
        /// Partof holds a Guid, which is Guid.Empty until set.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name="Partof", DataType="Guid")]
        public Guid Partof
        {
            get { return _Partof; }
            set { _Partof = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="InsertDate", DataType="DateTime")]
        public DateTime InsertDate
        {
            get { return _InsertDate; }
            set { _InsertDate = value; }
        }
        /// <summary>
        /// The property and the Column Name both use the lowercase spelling qtymissed.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name="qtymissed", DataType="Double")]
        public double qtymissed
        {
            get { return _qtymissed; }
            set { _qtymissed = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="EtiquetteCode", DataType="String")]
        public string EtiquetteCode
        {
            get { return _EtiquetteCode; }
            set { _EtiquetteCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="EtiquetteName", DataType="String")]
        public string EtiquetteName
        {
            get { return _EtiquetteName; }
            set { _EtiquetteName = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="EtiquetteName2", DataType="String")]
        public string EtiquetteName2
        {
            get { return _EtiquetteName2; }
            set { _EtiquetteName2 = value; }
        }
				
		/// <summary>
		/// Gives the days part of the age at registration: the days left over after whole months
		/// between DateOfBirth and RegistrationDate. Only the Day, Month and Year parts of each
		/// date are read, so the time of day plays no role.
		/// </summary>
		public int AgeInDaysByRegistrationDate
        {
            get
            {
                int day, month, year;
                // This is the raw day difference. It is negative when the birth day of month is
                // later than the registration day; for example, born on the 20th and registered on
                // the 5th gives 5 - 20 = -15.
                day = this.RegistrationDate.Day - this.DateOfBirth.Day;
                month = this.RegistrationDate.Month - this.DateOfBirth.Month;
                year = this.RegistrationDate.Year - this.DateOfBirth.Year;

                // A negative difference borrows the length of the month before RegistrationDate,
                // turning it into a count of days.
                if (day < 0)
                {
                    // RegistrationDate.AddDays(-RegistrationDate.Day) lands on the last day of the
                    // previous month, so its Day is that month's length. For 2000-03-05 it gives
                    // 2000-02-29, so the length is 29.
                    if (this.DateOfBirth.Day < this.RegistrationDate.AddDays(-this.RegistrationDate.Day).Day)
                    {
                        // The birth day fits within the previous month. Born 2000-01-20 and
                        // registered 2000-03-05 gives -15 + 29 = 14, the days from February 20 to
                        // March 5.
                        day = day + this.RegistrationDate.AddDays(-this.RegistrationDate.Day).Day;
                    }
                    else
                    {
                        // The birth day falls past the end of the previous month, such as the 31st
                        // before a 28-day February. Born on the 31st and registered 2001-03-05
                        // gives 5 - 31 + 31 = 5, counting from the end of February.
                        day = day + this.DateOfBirth.Day;
                    }
                }

                // After the borrow the result lies between 0 and 30; a non-negative raw difference
                // is returned unchanged.
                return day;
            }
        }

        /// <summary>
        /// Gives the months part of the age at registration, after whole years are removed. It
        /// repeats the day step only to learn whether a month must be borrowed.
        /// </summary>
        public int AgeInMonthsByRegistrationDate
        {
            get
            {
                int day, month, year;
                day = this.RegistrationDate.Day - this.DateOfBirth.Day;
                month = this.RegistrationDate.Month - this.DateOfBirth.Month;
                year = this.RegistrationDate.Year - this.DateOfBirth.Year;

                if (day < 0)
                {
                    if (this.DateOfBirth.Day < this.RegistrationDate.AddDays(-this.RegistrationDate.Day).Day)
                    {
                        day = day + this.RegistrationDate.AddDays(-this.RegistrationDate.Day).Day;
                    }
                    else
                    {
                        day = day + this.DateOfBirth.Day;
                    }
                    // Leftover negative days mean the current month is not yet complete, so one
                    // month is taken back.
                    month--;
                }

                // A negative month count borrows a year. Born 2019-11-20 and registered 2021-03-05
                // gives month 3 - 11 - 1 = -9, then -9 + 12 = 3, while year drops from 2 to 1.
                if (month < 0)
                {
                    month = month + 12;
                    year--;
                }

                // The result lies between 0 and 11 for any pair of dates.
                return month;
            }
        }

        /// <summary>
        /// Gives whole years at registration using the same borrows as the month property, so for
        /// the dates above it returns 1. The three age properties agree only because they share
        /// this arithmetic, so a change to one must be mirrored in the other two.
        /// </summary>
        public int AgeInYearsByRegistrationDate
        {
            get
            {
                int day, month, year;
                day = this.RegistrationDate.Day - this.DateOfBirth.Day;
                month = this.RegistrationDate.Month - this.DateOfBirth.Month;
                year = this.RegistrationDate.Year - this.DateOfBirth.Year;

                if (day < 0)
                {
                    if (this.DateOfBirth.Day < this.RegistrationDate.AddDays(-this.RegistrationDate.Day).Day)
                    {
                        day = day + this.RegistrationDate.AddDays(-this.RegistrationDate.Day).Day;
                    }
                    else
                    {
                        day = day + this.DateOfBirth.Day;
                    }
                    month--;
                }

                if (month < 0)
                {
                    month = month + 12;
                    year--;
                }

                // Year is decremented only when the month borrow went below zero, so a birthday
                // not yet reached in the registration year counts one year less. A DateOfBirth
                // later than RegistrationDate is not rejected and yields a negative count.
                return year;
            }
        }
		
		#region RFlagString
        /// <summary>
        /// Yields "R/" for rows with IsPrescription set and an empty string otherwise. It is never
        /// null, so it can be concatenated directly.
        /// </summary>
        public string RFlagString
        {
            get
            {
                return (IsPrescription ? "R/" : "");
            }
        }
        #endregion
        
    }
    
    #endregion
}
