/*
 * Holds one row of the vMedicalCheckupRevenue view. A row ties a payment (number, date, status, up
 * to five amounts with card details, void flag) to its registration, patient, billed item, tariff
 * components, package discounts and hospital contact text. Almost every property is a plain
 * get/set over its backing field, tagged with a column name and DataType string for
 * DRAVANIX.Data.Core.Dal. The derived getters work out the patient's age at RegistrationDate from
 * DateOfBirth with day and month borrowing, sum the four CompTariff values into hargaitem, and sum
 * the four PackageDiscount values into TotalPackageDiscount. None of them caches a result, so each
 * read uses the current field values.
 */
using System;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// None of the fields below is marked [NonSerialized], so every one of them, card numbers and
    /// email included, goes into a serialized copy.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vMedicalCheckupRevenue")]
    public class vMedicalCheckupRevenue
    {
        /// <summary>
        /// No field is initialised here. Strings start as null, and decimals, bools and DateTimes
        /// start at 0, false and 01/01/0001 until a setter runs.
        /// </summary>
        private string _PaymentNo;
        private DateTime _PaymentDate;
        /// <summary>
        /// PaymentDateText is stored apart from PaymentDate, and setting one never reformats or
        /// updates the other.
        /// </summary>
        private string _PaymentDateText;
        /// <summary>
        /// PaymentStatusCode and PaymentStatusName are separate strings; nothing here derives one
        /// from the other.
        /// </summary>
        private string _PaymentStatusCode;
        private string _PaymentStatusName;
        private string _RegistrationNo;
        /// <summary>
        /// RegistrationDate is the reference date for all three age getters. TransactionDate and
        /// PaymentDate play no part in them.
        /// </summary>
        private DateTime _RegistrationDate;
        private string _MedicalNo;
        private string _PatientFirstName;
        private string _PatientLastName;
        /// <summary>
        /// PatientGender and the later Gender field are separate columns, filled independently; no
        /// property here prefers or merges one over the other.
        /// </summary>
        private string _PatientGender;
        private decimal _BillAmount;
        private decimal _OtherBillAmount;
        /// <summary>
        /// The five PaymentAmount slots are independent decimals. No property here totals them or
        /// compares them with BillAmount or OtherBillAmount.
        /// </summary>
        private decimal _PaymentAmount1;
        private decimal _PaymentAmount2;
        private decimal _PaymentAmount3;
        private decimal _PaymentAmount4;
        private decimal _PaymentAmount5;
        /// <summary>
        /// Card details come in three numbered groups of type, code, number and bank, linked only
        /// by their shared suffix. Nothing here ties a card group to a particular PaymentAmount
        /// slot.
        /// </summary>
        private string _CreditCardType1;
        private string _CreditCardCode1;
        private string _CreditCardNo1;
        private string _BankName1;
        private string _CreditCardType2;
        private string _CreditCardCode2;
        private string _CreditCardNo2;
        private string _BankName2;
        private string _CreditCardType3;
        private string _CreditCardCode3;
        private string _CreditCardNo3;
        private string _BankName3;
        /// <summary>
        /// The debit card is paired with BankName4, so BankName4 has no CreditCardType4 or
        /// CreditCardCode4 beside it.
        /// </summary>
        private string _DebitCardNo;
        private string _BankName4;
        /// <summary>
        /// Pembulatan and the later Rounding field are two separate decimal columns, and neither
        /// feeds any getter here.
        /// </summary>
        private decimal _Pembulatan;
        private string _PaymentName;
        private string _Payer;
        /// <summary>
        /// IsVoid defaults to false before a setter runs, so an object built by hand reads as not
        /// void. No getter here checks it before summing.
        /// </summary>
        private bool _IsVoid;
        private string _Doctor;
        private DateTime _TransactionDate;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// ItemQty is double while PackageQty is int, and their Column attributes declare Double
        /// and Int32 to match. Neither quantity multiplies any amount in this class.
        /// </summary>
        private double _ItemQty;
        /// <summary>
        /// PatientBillAmount and PayerBillAmount are stored as given. Nothing here checks that they
        /// add up to BillAmount or subtracts Discount from them.
        /// </summary>
        private decimal _PatientBillAmount;
        private decimal _PayerBillAmount;
        private decimal _Rounding;
        private decimal _Discount;
        private string _Gender;
        /// <summary>
        /// DateOfBirth stays at 01/01/0001 until set, so on an unfilled row the age getters count
        /// from year 1.
        /// </summary>
        private DateTime _DateOfBirth;
        /// <summary>
        /// The four CompTariff values are the only inputs of hargaitem; changing any of them
        /// changes that sum on the next read.
        /// </summary>
        private decimal _CompTariff1;
        private decimal _CompTariff2;
        private decimal _CompTariff3;
        private decimal _CompTariff4;
        private string _PackageCode;
        private string _PackageName;
        private int _PackageQty;
        /// <summary>
        /// The four PackageDiscount values are the only inputs of TotalPackageDiscount.
        /// </summary>
        private decimal _PackageDiscount1;
        private decimal _PackageDiscount2;
        private decimal _PackageDiscount3;
        private decimal _PackageDiscount4;
        /// <summary>
        /// IsPrinted is declared as a String column, not a Boolean, so its value is whatever text
        /// the row holds and is not tested anywhere here.
        /// </summary>
        private string _IsPrinted;
        /// <summary>
        /// The hospital city, email, phone and fax strings sit on every row as plain columns;
        /// nothing here formats or validates them.
        /// </summary>
        private string _HospitalCity;
        private string _Email;
        private string _HospitalPhone;
        private string _HospitalFax;

        /// <summary>
        /// Each Column attribute repeats the property name as Name and gives a DataType text
        /// matching the C# type. Renaming a property or changing its type means updating its
        /// attribute too, or the two disagree.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentNo", DataType = "String")]
        public string PaymentNo
        {
            get { return _PaymentNo; }
            set { _PaymentNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentDate", DataType = "DateTime")]
        public DateTime PaymentDate
        {
            get { return _PaymentDate; }
            set { _PaymentDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentDateText", DataType = "String")]
        public string PaymentDateText
        {
            get { return _PaymentDateText; }
            set { _PaymentDateText = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentStatusCode", DataType = "String")]
        public string PaymentStatusCode
        {
            get { return _PaymentStatusCode; }
            set { _PaymentStatusCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentStatusName", DataType = "String")]
        public string PaymentStatusName
        {
            get { return _PaymentStatusName; }
            set { _PaymentStatusName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RegistrationNo", DataType = "String")]
        public string RegistrationNo
        {
            get { return _RegistrationNo; }
            set { _RegistrationNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RegistrationDate", DataType = "DateTime")]
        public DateTime RegistrationDate
        {
            get { return _RegistrationDate; }
            set { _RegistrationDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "MedicalNo", DataType = "String")]
        public string MedicalNo
        {
            get { return _MedicalNo; }
            set { _MedicalNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PatientFirstName", DataType = "String")]
        public string PatientFirstName
        {
            get { return _PatientFirstName; }
            set { _PatientFirstName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PatientLastName", DataType = "String")]
        public string PatientLastName
        {
            get { return _PatientLastName; }
            set { _PatientLastName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PatientGender", DataType = "String")]
        public string PatientGender
        {
            get { return _PatientGender; }
            set { _PatientGender = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BillAmount", DataType = "Decimal")]
        public decimal BillAmount
        {
            get { return _BillAmount; }
            set { _BillAmount = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "OtherBillAmount", DataType = "Decimal")]
        public decimal OtherBillAmount
        {
            get { return _OtherBillAmount; }
            set { _OtherBillAmount = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentAmount1", DataType = "Decimal")]
        public decimal PaymentAmount1
        {
            get { return _PaymentAmount1; }
            set { _PaymentAmount1 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentAmount2", DataType = "Decimal")]
        public decimal PaymentAmount2
        {
            get { return _PaymentAmount2; }
            set { _PaymentAmount2 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentAmount3", DataType = "Decimal")]
        public decimal PaymentAmount3
        {
            get { return _PaymentAmount3; }
            set { _PaymentAmount3 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentAmount4", DataType = "Decimal")]
        public decimal PaymentAmount4
        {
            get { return _PaymentAmount4; }
            set { _PaymentAmount4 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentAmount5", DataType = "Decimal")]
        public decimal PaymentAmount5
        {
            get { return _PaymentAmount5; }
            set { _PaymentAmount5 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditCardType1", DataType = "String")]
        public string CreditCardType1
        {
            get { return _CreditCardType1; }
            set { _CreditCardType1 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditCardCode1", DataType = "String")]
        public string CreditCardCode1
        {
            get { return _CreditCardCode1; }
            set { _CreditCardCode1 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditCardNo1", DataType = "String")]
        public string CreditCardNo1
        {
            get { return _CreditCardNo1; }
            set { _CreditCardNo1 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BankName1", DataType = "String")]
        public string BankName1
        {
            get { return _BankName1; }
            set { _BankName1 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditCardType2", DataType = "String")]
        public string CreditCardType2
        {
            get { return _CreditCardType2; }
            set { _CreditCardType2 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditCardCode2", DataType = "String")]
        public string CreditCardCode2
        {
            get { return _CreditCardCode2; }
            set { _CreditCardCode2 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditCardNo2", DataType = "String")]
        public string CreditCardNo2
        {
            get { return _CreditCardNo2; }
            set { _CreditCardNo2 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BankName2", DataType = "String")]
        public string BankName2
        {
            get { return _BankName2; }
            set { _BankName2 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditCardType3", DataType = "String")]
        public string CreditCardType3
        {
            get { return _CreditCardType3; }
            set { _CreditCardType3 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditCardCode3", DataType = "String")]
        public string CreditCardCode3
        {
            get { return _CreditCardCode3; }
            set { _CreditCardCode3 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditCardNo3", DataType = "String")]
        public string CreditCardNo3
        {
            get { return _CreditCardNo3; }
            set { _CreditCardNo3 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BankName3", DataType = "String")]
        public string BankName3
        {
            get { return _BankName3; }
            set { _BankName3 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DebitCardNo", DataType = "String")]
        public string DebitCardNo
        {
            get { return _DebitCardNo; }
            set { _DebitCardNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BankName4", DataType = "String")]
        public string BankName4
        {
            get { return _BankName4; }
            set { _BankName4 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Pembulatan", DataType = "Decimal")]
        public decimal Pembulatan
        {
            get { return _Pembulatan; }
            set { _Pembulatan = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentName", DataType = "String")]
        public string PaymentName
        {
            get { return _PaymentName; }
            set { _PaymentName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Payer", DataType = "String")]
        public string Payer
        {
            get { return _Payer; }
            set { _Payer = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsVoid", DataType = "Boolean")]
        public bool IsVoid
        {
            get { return _IsVoid; }
            set { _IsVoid = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Doctor", DataType = "String")]
        public string Doctor
        {
            get { return _Doctor; }
            set { _Doctor = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TransactionDate", DataType = "DateTime")]
        public DateTime TransactionDate
        {
            get { return _TransactionDate; }
            set { _TransactionDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemQty", DataType = "Double")]
        public double ItemQty
        {
            get { return _ItemQty; }
            set { _ItemQty = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PatientBillAmount", DataType = "Decimal")]
        public decimal PatientBillAmount
        {
            get { return _PatientBillAmount; }
            set { _PatientBillAmount = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PayerBillAmount", DataType = "Decimal")]
        public decimal PayerBillAmount
        {
            get { return _PayerBillAmount; }
            set { _PayerBillAmount = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Rounding", DataType = "Decimal")]
        public decimal Rounding
        {
            get { return _Rounding; }
            set { _Rounding = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Discount", DataType = "Decimal")]
        public decimal Discount
        {
            get { return _Discount; }
            set { _Discount = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Gender", DataType = "String")]
        public string Gender
        {
            get { return _Gender; }
            set { _Gender = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DateOfBirth", DataType = "DateTime")]
        public DateTime DateOfBirth
        {
            get { return _DateOfBirth; }
            set { _DateOfBirth = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CompTariff1", DataType = "Decimal")]
        public decimal CompTariff1
        {
            get { return _CompTariff1; }
            set { _CompTariff1 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CompTariff2", DataType = "Decimal")]
        public decimal CompTariff2
        {
            get { return _CompTariff2; }
            set { _CompTariff2 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CompTariff3", DataType = "Decimal")]
        public decimal CompTariff3
        {
            get { return _CompTariff3; }
            set { _CompTariff3 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CompTariff4", DataType = "Decimal")]
        public decimal CompTariff4
        {
            get { return _CompTariff4; }
            set { _CompTariff4 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageCode", DataType = "String")]
        public string PackageCode
        {
            get { return _PackageCode; }
            set { _PackageCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageName", DataType = "String")]
        public string PackageName
        {
            get { return _PackageName; }
            set { _PackageName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageQty", DataType = "Int32")]
        public int PackageQty
        {
            get { return _PackageQty; }
            set { _PackageQty = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageDiscount1", DataType = "Decimal")]
        public decimal PackageDiscount1
        {
            get { return _PackageDiscount1; }
            set { _PackageDiscount1 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageDiscount2", DataType = "Decimal")]
        public decimal PackageDiscount2
        {
            get { return _PackageDiscount2; }
            set { _PackageDiscount2 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageDiscount3", DataType = "Decimal")]
        public decimal PackageDiscount3
        {
            get { return _PackageDiscount3; }
            set { _PackageDiscount3 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageDiscount4", DataType = "Decimal")]
        public decimal PackageDiscount4
        {
            get { return _PackageDiscount4; }
            set { _PackageDiscount4 = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsPrinted", DataType = "String")]
        public string IsPrinted
        {
            get { return _IsPrinted; }
            set { _IsPrinted = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "HospitalCity", DataType = "String")]
        public string HospitalCity
        {
            get { return _HospitalCity; }
            set { _HospitalCity = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Email", DataType = "String")]
        public string Email
        {
            get { return _Email; }
            set { _Email = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "HospitalPhone", DataType = "String")]
        public string HospitalPhone
        {
            get { return _HospitalPhone; }
            set { _HospitalPhone = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "HospitalFax", DataType = "String")]
        public string HospitalFax
        {
            get { return _HospitalFax; }
            set { _HospitalFax = value; }
        }

        /// <summary>
        /// Returns the days left over after the last whole month between DateOfBirth and
        /// RegistrationDate. iMonth and iYear are worked out here as in the two getters below, but
        /// only iDay is returned.
        /// </summary>
        public int AgeInDaysByRegistrationDate
        {
            get
            {
                int iDay;
                int iMonth;
                int iYear;

                // Day, month and year are subtracted separately, so any part can be negative. For
                // example, 10 Jun 2020 minus 15 Mar 1990 gives -5 days, 3 months and 30 years
                // before borrowing.
                iDay = RegistrationDate.Day - DateOfBirth.Day;
                iMonth = RegistrationDate.Month - DateOfBirth.Month;
                iYear = RegistrationDate.Year - DateOfBirth.Year;

                // A day difference of 0 or more needs no borrowing, e.g. DOB 15 Mar with
                // RegistrationDate 20 Jun gives 5 directly.
                if (iDay < 0)
                {
                    // AddDays(-RegistrationDate.Day) lands on the last day of the previous month,
                    // so its Day is that month's length. For DOB 15 Mar 1990 and RegistrationDate
                    // 10 Jun 2020, May has 31 days and 15 < 31, so -5 becomes 26. For DOB 30 Jan
                    // and RegistrationDate 1 Mar 2021, February has 28 days and 30 is not below
                    // it, so the else branch gives -29 + 30 = 1.
                    if (DateOfBirth.Day < (RegistrationDate.AddDays(-RegistrationDate.Day)).Day)
                    {
                        //iday - sisa hari bulan ini + sisa hari bulan lahir
                        iDay = iDay + (RegistrationDate.AddDays(-RegistrationDate.Day)).Day;
                    }
                    else
                    {
                        //iday + jumlah hari bulan ini 
                        iDay = iDay + DateOfBirth.Day;
                    }
                }

                return iDay;
            }
        }
        /// <summary>
        /// Returns the whole months past the last full year, always 0 to 11. A negative day
        /// difference borrows one month first, then a negative month count borrows a year by adding
        /// 12.
        /// </summary>
        public int AgeInMonthsByRegistrationDate
        {
            get
            {
                int iDay;
                int iMonth;
                int iYear;

                iDay = RegistrationDate.Day - DateOfBirth.Day;
                iMonth = RegistrationDate.Month - DateOfBirth.Month;
                iYear = RegistrationDate.Year - DateOfBirth.Year;

                if (iDay < 0)
                {
                    // A RegistrationDate left at 01/01/0001 with a DateOfBirth.Day above 1 reaches
                    // this step. AddDays(-1) then falls below DateTime.MinValue and throws
                    // ArgumentOutOfRangeException.
                    if (DateOfBirth.Day < (RegistrationDate.AddDays(-RegistrationDate.Day)).Day)
                    {
                        //iday - sisa hari bulan ini + sisa hari bulan lahir
                        iDay = iDay + (RegistrationDate.AddDays(-RegistrationDate.Day)).Day;
                    }
                    else
                    {
                        //iday + jumlah hari bulan ini 
                        iDay = iDay + DateOfBirth.Day;
                    }
                    //berikan pengurangan di nilai wkt bulan
                    iMonth--;
                }

                // Example: DOB 15 Sep 1990 and RegistrationDate 10 Jun 2020 give iMonth 6-9 = -3.
                // The day borrow makes it -4, and adding 12 gives 8 months while iYear drops from
                // 30 to 29.
                if (iMonth < 0)
                {
                    iMonth = iMonth + 12;
                    iYear--;
                }

                // For DOB 15 Mar 1990 and RegistrationDate 10 Jun 2020, the month part is 3-1 = 2
                // after the day borrow, alongside 26 days.
                return iMonth;
            }
        }
        /// <summary>
        /// Returns the full years from DateOfBirth to RegistrationDate. The plain year difference
        /// drops by one whenever the birthday's month and day come later in the year. DOB 15 Sep
        /// 1990 gives 29 at 10 Jun 2020, while DOB 15 Mar 1990 gives 30.
        /// </summary>
        public int AgeInYearsByRegistrationDate
        {
            get
            {
                int iDay;
                int iMonth;
                int iYear;

                iDay = RegistrationDate.Day - DateOfBirth.Day;
                iMonth = RegistrationDate.Month - DateOfBirth.Month;
                iYear = RegistrationDate.Year - DateOfBirth.Year;

                if (iDay < 0)
                {
                    if (DateOfBirth.Day < (RegistrationDate.AddDays(-RegistrationDate.Day)).Day)
                    {
                        //iday - sisa hari bulan ini + sisa hari bulan lahir
                        iDay = iDay + (RegistrationDate.AddDays(-RegistrationDate.Day)).Day;
                    }
                    else
                    {
                        //iday + jumlah hari bulan ini 
                        iDay = iDay + DateOfBirth.Day;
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

        /// <summary>
        /// Adds the four tariff components as they are stored, e.g. 150000 + 50000 + 0 + 25000 =
        /// 225000. Discount, Rounding, Pembulatan and ItemQty are not applied here.
        /// </summary>
        public decimal hargaitem
        {
            get
            {
                return CompTariff1 + CompTariff2 + CompTariff3 + CompTariff4;
            }
        }

        /// <summary>
        /// Adds the four package discounts as stored, e.g. 10000 + 5000 + 0 + 0 = 15000. The sum is
        /// not multiplied by PackageQty or subtracted from any amount in this class.
        /// </summary>
        public decimal TotalPackageDiscount
        {
            get
            {
                return PackageDiscount1 + PackageDiscount2 + PackageDiscount3 + PackageDiscount4;
            }
        }

    }
}
