/*
 * Holds one row of the vWaitingListRI source as a plain record. Each private field backs a public
 * property, and the Table and Column attributes from DRAVANIX.Data.Core give the source name and,
 * for each property, its column name and DataType string. The class has no logic of its own, so
 * loading and saving happen elsewhere through these properties. The Serializable mark lets .NET
 * serializers that honor it copy an instance's fields, which are all strings, DateTime values or a
 * bool.
 */
using System;
using DRAVANIX.Data.Core;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vWaitingListRI")]
    public class vWaitingListRI
    {
        private string _WaitingListNo;

        [Column(Name = "WaitingListNo", DataType = "String")]
        public string WaitingListNo
        {
            get { return _WaitingListNo; }
            set { _WaitingListNo = value; }
        }
        /// <summary>
        /// The waiting-list moment is split in two: the date as a DateTime here and the time as a
        /// separate string. This class offers no combined value, and RegistrationDate with
        /// RegistrationTime is split the same way.
        /// </summary>
        private DateTime _WaitingListDate;

        [Column(Name = "WaitingListDate", DataType = "DateTime")]
        public DateTime WaitingListDate
        {
            get { return _WaitingListDate; }
            set { _WaitingListDate = value; }
        }
        private string _WaitingListTime;

        [Column(Name = "WaitingListTime", DataType = "String")]
        public string WaitingListTime
        {
            get { return _WaitingListTime; }
            set { _WaitingListTime = value; }
        }
        private DateTime _RegistrationDate;

        [Column(Name = "RegistrationDate", DataType = "DateTime")]
        public DateTime RegistrationDate
        {
            get { return _RegistrationDate; }
            set { _RegistrationDate = value; }
        }
        private string _RegistrationTime;

        [Column(Name = "RegistrationTime", DataType = "String")]
        public string RegistrationTime
        {
            get { return _RegistrationTime; }
            set { _RegistrationTime = value; }
        }
        private string _MedicalNo;

        [Column(Name = "MedicalNo", DataType = "String")]
        public string MedicalNo
        {
            get { return _MedicalNo; }
            set { _MedicalNo = value; }
        }

        /// <summary>
        /// The name is kept in two columns, and nothing here joins them into a full name.
        /// </summary>
        private string _FirstName;

        [Column(Name = "FirstName", DataType = "String")]
        public string FirstName
        {
            get { return _FirstName; }
            set { _FirstName = value; }
        }

        private string _LastName;

        [Column(Name = "LastName", DataType = "String")]
        public string LastName
        {
            get { return _LastName; }
            set { _LastName = value; }
        }
        private string _Gender;

        [Column(Name = "Gender", DataType = "String")]
        public string Gender
        {
            get { return _Gender; }
            set { _Gender = value; }
        }
        /// <summary>
        /// A DateTime that is never assigned reads as DateTime.MinValue (year 1). That is not the
        /// 01-01-1900 text in Constant.ConstantDate.DEFAULT_NULL, so the two only compare equal
        /// after conversion.
        /// </summary>
        private DateTime _DateOfBirth;

        [Column(Name = "DateOfBirth", DataType = "DateTime")]
        public DateTime DateOfBirth
        {
            get { return _DateOfBirth; }
            set { _DateOfBirth = value; }
        }

        private string _Telephone;

        [Column(Name = "Telephone", DataType = "String")]
        public string Telephone
        {
            get { return _Telephone; }
            set { _Telephone = value; }
        }

        private string _MobilePhone;

        [Column(Name = "MobilePhone", DataType = "String")]
        public string MobilePhone
        {
            get { return _MobilePhone; }
            set { _MobilePhone = value; }
        }
        private string _DoctorCode;

        [Column(Name = "DoctorCode", DataType = "String")]
        public string DoctorCode
        {
            get { return _DoctorCode; }
            set { _DoctorCode = value; }
        }
        private string _DoctorName;

        [Column(Name = "DoctorName", DataType = "String")]
        public string DoctorName
        {
            get { return _DoctorName; }
            set { _DoctorName = value; }
        }
        private string _WardCode;

        [Column(Name = "WardCode", DataType = "String")]
        public string WardCode
        {
            get { return _WardCode; }
            set { _WardCode = value; }
        }
        private string _BedNumber;

        [Column(Name = "BedNumber", DataType = "String")]
        public string BedNumber
        {
            get { return _BedNumber; }
            set { _BedNumber = value; }
        }

        /// <summary>
        /// A bool that is never assigned reads as false, so a new instance is not void until IsVoid
        /// is set.
        /// </summary>
        private bool _IsVoid;

        [Column(Name = "IsVoid", DataType = "Boolean")]
        public bool IsVoid
        {
            get { return _IsVoid; }
            set { _IsVoid = value; }
        }
    }
}
