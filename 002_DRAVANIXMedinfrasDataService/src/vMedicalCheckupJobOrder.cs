/*
 * Holds one row of the vMedicalCheckupJobOrder view: patient name, birth date, transaction date,
 * payer, package, service, initial, gender and doctor. From DOB and TransactionDate it also works
 * out the patient's age at the transaction. The three age getters each repeat the same
 * part-by-part calendar subtraction, borrowing a month when the day difference is negative and a
 * year when the month difference is negative. They then return the day, month or year part. They
 * keep no state, so they can be read in any order and always use the dates set last. Read together
 * they give an age such as 9 years, 3 months and 13 days.
 */
using System;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vMedicalCheckupJobOrder")]
    public class vMedicalCheckupJobOrder
    {
        private string _RegistrationNo;
        private string _FirstName;
        private string _LastName;
        /// <summary>
        /// DOB and TransactionDate are DateTime values that stay at 01/01/0001 until set. Age
        /// getters read before both are filled measure from or to year 1.
        /// </summary>
        private DateTime _DOB;
        private DateTime _TransactionDate;
        private string _Payer;
        private string _PackageName;
        private string _ServiceName;
        private string _Initial;
        private string _Gender;
        private string _Doctor;

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RegistrationNo", DataType = "String")]
        public string RegistrationNo
        {
            get { return _RegistrationNo; }
            set { _RegistrationNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "FirstName", DataType = "String")]
        public string FirstName
        {
            get { return _FirstName; }
            set { _FirstName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "LastName", DataType = "String")]
        public string LastName
        {
            get { return _LastName; }
            set { _LastName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DOB", DataType = "DateTime")]
        public DateTime DOB
        {
            get { return _DOB; }
            set { _DOB = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TransactionDate", DataType = "DateTime")]
        public DateTime TransactionDate
        {
            get { return _TransactionDate; }
            set { _TransactionDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Payer", DataType = "String")]
        public string Payer
        {
            get { return _Payer; }
            set { _Payer = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageName", DataType = "String")]
        public string PackageName
        {
            get { return _PackageName; }
            set { _PackageName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ServiceName", DataType = "String")]
        public string ServiceName
        {
            get { return _ServiceName; }
            set { _ServiceName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Initial", DataType = "String")]
        public string Initial
        {
            get { return _Initial; }
            set { _Initial = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Gender", DataType = "String")]
        public string Gender
        {
            get { return _Gender; }
            set { _Gender = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Doctor", DataType = "String")]
        public string Doctor
        {
            get { return _Doctor; }
            set { _Doctor = value; }
        }

        /// <summary>
        /// Returns the days left over after the last whole month between DOB and TransactionDate.
        /// iMonth and iYear are worked out here as in the two getters below, but only iDay is
        /// returned.
        /// </summary>
        public int AgeInDaysByTransactionDate
        {
            get
            {
                int iDay;
                int iMonth;
                int iYear;

                // Day, month and year are subtracted separately, so each difference can come out
                // negative. The branches below borrow to bring the day and month parts back into
                // range.
                iDay = TransactionDate.Day - DOB.Day;
                iMonth = TransactionDate.Month - DOB.Month;
                iYear = TransactionDate.Year - DOB.Year;

                if (iDay < 0)
                {
                    // AddDays(-TransactionDate.Day) lands on the last day of the month before
                    // TransactionDate, so its Day is that month's length. Example: DOB 20 Jan 2000
                    // and TransactionDate 5 Mar 2010 give iDay 5-20 = -15. February 2010 has 28
                    // days and 20 < 28, so iDay becomes 13. With DOB 31 Jan, 31 is not below 28,
                    // so the else branch adds DOB.Day instead: -26 + 31 = 5.
                    if (DOB.Day < (TransactionDate.AddDays(-TransactionDate.Day)).Day)
                    {
                        //iday - sisa hari bulan ini + sisa hari bulan lahir
                        iDay = iDay + (TransactionDate.AddDays(-TransactionDate.Day)).Day;
                    }
                    else
                    {
                        //iday + jumlah hari bulan ini 
                        iDay = iDay + DOB.Day;
                    }
                }

                // When both dates share the same day of month, iDay is 0 and no borrowing happens,
                // e.g. DOB 5 Jan and transaction 5 Mar.
                return iDay;
            }
        }
        /// <summary>
        /// Returns the whole months past the last full year, always 0 to 11. A negative day
        /// difference first borrows one month, then a negative month difference borrows a year by
        /// adding 12.
        /// </summary>
        public int AgeInMonthsByTransactionDate
        {
            get
            {
                int iDay;
                int iMonth;
                int iYear;

                iDay = TransactionDate.Day - DOB.Day;
                iMonth = TransactionDate.Month - DOB.Month;
                iYear = TransactionDate.Year - DOB.Year;

                if (iDay < 0)
                {
                    if (DOB.Day < (TransactionDate.AddDays(-TransactionDate.Day)).Day)
                    {
                        //iday - sisa hari bulan ini + sisa hari bulan lahir
                        iDay = iDay + (TransactionDate.AddDays(-TransactionDate.Day)).Day;
                    }
                    else
                    {
                        //iday + jumlah hari bulan ini 
                        iDay = iDay + DOB.Day;
                    }
                    //berikan pengurangan di nilai wkt bulan
                    iMonth--;
                }

                // Example: DOB 20 Nov 2000 and TransactionDate 5 Mar 2010 give iMonth 3-11 = -8.
                // The day borrow makes it -9, and adding 12 gives 3 months while iYear drops from
                // 10 to 9.
                if (iMonth < 0)
                {
                    iMonth = iMonth + 12;
                    iYear--;
                }

                return iMonth;
            }
        }
        /// <summary>
        /// Measured from DOB to TransactionDate and returns the full years. A birthday that falls
        /// later in the year than TransactionDate lowers the plain year difference by one. DOB 20
        /// Nov 2000 gives 9 at 5 Mar 2010, while DOB 20 Jan 2000 gives 10.
        /// </summary>
        public int AgeInYearsByRegistrationDate
        {
            get
            {
                int iDay;
                int iMonth;
                int iYear;

                iDay = TransactionDate.Day - DOB.Day;
                iMonth = TransactionDate.Month - DOB.Month;
                iYear = TransactionDate.Year - DOB.Year;

                if (iDay < 0)
                {
                    // If TransactionDate is still 01/01/0001 and DOB.Day is above 1, this branch
                    // is reached. AddDays(-1) would then go below DateTime.MinValue and throw
                    // ArgumentOutOfRangeException.
                    if (DOB.Day < (TransactionDate.AddDays(-TransactionDate.Day)).Day)
                    {
                        //iday - sisa hari bulan ini + sisa hari bulan lahir
                        iDay = iDay + (TransactionDate.AddDays(-TransactionDate.Day)).Day;
                    }
                    else
                    {
                        //iday + jumlah hari bulan ini 
                        iDay = iDay + DOB.Day;
                    }
                    //berikan pengurangan di nilai wkt bulan
                    iMonth--;
                }

                if (iMonth < 0)
                {
                    iMonth = iMonth + 12;
                    iYear--;
                }

                return iYear;
            }
        }
    }
}
