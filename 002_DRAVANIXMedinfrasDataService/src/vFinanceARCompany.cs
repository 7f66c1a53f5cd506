/*
 * Holds one wide row combining AR and invoice data, patient and registration details, two sets of
 * instance fields (plain and HD-suffixed), bank details, group and service lines with a doctor
 * name, stay dates, and hospital contact fields. Every member is a private field behind a plain
 * get/set property with a Column attribute, and the Table attribute names vFinanceARCompany. No
 * member is computed and no setter validates, so totals, discounts and quantities arrive exactly
 * as assigned.
 */
using DRAVANIX.Data.Core.Dal;
using System;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vFinanceARCompany")]
    public class vFinanceARCompany
    {
        private string _AppID;
        [Column(Name = "AppID", DataType = "String")]
        public string AppID
        {
            get { return _AppID; }
            set { _AppID = value; }
        }

        private string _ARNo;
        [Column(Name = "ARNo", DataType = "String")]
        public string ARNo
        {
            get { return _ARNo; }
            set { _ARNo = value; }
        }

        private DateTime _ARDate;
        [Column(Name = "ARDate", DataType = "DateTime")]
        public DateTime ARDate
        {
            get { return _ARDate; }
            set { _ARDate = value; }
        }

        private string _InvoiceNo;
        [Column(Name = "InvoiceNo", DataType = "String")]
        public string InvoiceNo
        {
            get { return _InvoiceNo; }
            set { _InvoiceNo = value; }
        }

        private DateTime _InvoiceDate;
        [Column(Name = "InvoiceDate", DataType = "DateTime")]
        public DateTime InvoiceDate
        {
            get { return _InvoiceDate; }
            set { _InvoiceDate = value; }
        }

        /// <summary>
        /// InvoiceDue is an int stored on its own; the class does not relate it to InvoiceDate or
        /// compute any date from it.
        /// </summary>
        private int _InvoiceDue;
        [Column(Name = "InvoiceDue", DataType = "Int32")]
        public int InvoiceDue
        {
            get { return _InvoiceDue; }
            set { _InvoiceDue = value; }
        }

        private string _RegistrationNo;
        [Column(Name = "RegistrationNo", DataType = "String")]
        public string RegistrationNo
        {
            get { return _RegistrationNo; }
            set { _RegistrationNo = value; }
        }
        
        private string _MedicalNo;
        [Column(Name = "MedicalNo", DataType = "String")]
        public string MedicalNo
        {
            get { return _MedicalNo; }
            set { _MedicalNo = value; }
        }

        private string _PatientName;
        [Column(Name = "PatientName", DataType = "String")]
        public string PatientName
        {
            get { return _PatientName; }
            set { _PatientName = value; }
        }

        private string _FamilyName;
        [Column(Name = "FamilyName", DataType = "String")]
        public string FamilyName
        {
            get { return _FamilyName; }
            set { _FamilyName = value; }
        }

        /// <summary>
        /// Addressline1 and Addressline2 use a lower-case l in their names and column names, unlike
        /// the Instance address properties; code that matches columns by exact name must use this
        /// spelling.
        /// </summary>
        private string _Addressline1;
        [Column(Name = "Addressline1", DataType = "String")]
        public string Addressline1
        {
            get { return _Addressline1; }
            set { _Addressline1 = value; }
        }

        private string _Addressline2;
        [Column(Name = "Addressline2", DataType = "String")]
        public string Addressline2
        {
            get { return _Addressline2; }
            set { _Addressline2 = value; }
        }
        
        private string _InstanceCode;
        [Column(Name = "InstanceCode", DataType = "String")]
        public string InstanceCode
        {
            get { return _InstanceCode; }
            set { _InstanceCode = value; }
        }

        /// <summary>
        /// The HD-suffixed instance fields (InstanceNameHD, InstanceAddressHD, InstanceAddressHD2,
        /// InstanceCodeHD) are stored apart from InstanceCode, InstanceName and the plain address
        /// lines. Nothing here copies one set into the other, so both must be filled to be used.
        /// </summary>
        private string _InstanceNameHD;
        [Column(Name = "InstanceNameHD", DataType = "String")]
        public string InstanceNameHD
        {
            get { return _InstanceNameHD; }
            set { _InstanceNameHD = value; }
        }

        private string _CPHD;
        [Column(Name = "CPHD", DataType = "String")]
        public string CPHD
        {
            get { return _CPHD; }
            set { _CPHD = value; }
        }

        private string _CP2HD;
        [Column(Name = "CP2HD", DataType = "String")]
        public string CP2HD
        {
            get { return _CP2HD; }
            set { _CP2HD = value; }
        }

        private string _InstanceAddressHD;
        [Column(Name = "InstanceAddressHD", DataType = "String")]
        public string InstanceAddressHD
        {
            get { return _InstanceAddressHD; }
            set { _InstanceAddressHD = value; }
        }

        private string _InstanceAddressHD2;
        [Column(Name = "InstanceAddressHD2", DataType = "String")]
        public string InstanceAddressHD2
        {
            get { return _InstanceAddressHD2; }
            set { _InstanceAddressHD2 = value; }
        }

        private string _BankCode;
        [Column(Name = "BankCode", DataType = "String")]
        public string BankCode
        {
            get { return _BankCode; }
            set { _BankCode = value; }
        }

        /// <summary>
        /// bankName starts with a lower-case letter in both the property and the Column attribute;
        /// renaming one without the other makes them differ.
        /// </summary>
        private string _bankName;
        [Column(Name = "bankName", DataType = "String")]
        public string bankName
        {
            get { return _bankName; }
            set { _bankName = value; }
        }

        private string _AccountNo;
        [Column(Name = "AccountNo", DataType = "String")]
        public string AccountNo
        {
            get { return _AccountNo; }
            set { _AccountNo = value; }
        }

        /// <summary>
        /// TotalAR and Discount are both decimal, but no net amount is derived from them here,
        /// unlike ARTotalAmount in vFinanceAR; a caller needing TotalAR minus Discount must compute
        /// it.
        /// </summary>
        private decimal _TotalAR;
        [Column(Name = "TotalAR", DataType = "Decimal")]
        public decimal TotalAR
        {
            get { return _TotalAR; }
            set { _TotalAR = value; }
        }

        private string _AdminCode;
        [Column(Name = "AdminCode", DataType = "String")]
        public string AdminCode
        {
            get { return _AdminCode; }
            set { _AdminCode = value; }
        }

        /// <summary>
        /// Sex, Participant and Status are free strings; the class enforces no set of allowed
        /// values and accepts null.
        /// </summary>
        private string _Sex;
        [Column(Name = "Sex", DataType = "String")]
        public string Sex
        {
            get { return _Sex; }
            set { _Sex = value; }
        }

        private string _Participant;
        [Column(Name = "Participant", DataType = "String")]
        public string Participant
        {
            get { return _Participant; }
            set { _Participant = value; }
        }

        private string _Status;
        [Column(Name = "Status", DataType = "String")]
        public string Status
        {
            get { return _Status; }
            set { _Status = value; }
        }

        private string _InstanceCodeHD;
        [Column(Name = "InstanceCodeHD", DataType = "String")]
        public string InstanceCodeHD
        {
            get { return _InstanceCodeHD; }
            set { _InstanceCodeHD = value; }
        }

        private string _InstanceName;
        [Column(Name = "InstanceName", DataType = "String")]
        public string InstanceName
        {
            get { return _InstanceName; }
            set { _InstanceName = value; }
        }

        private string _InstanceAddress;
        [Column(Name = "InstanceAddress", DataType = "String")]
        public string InstanceAddress
        {
            get { return _InstanceAddress; }
            set { _InstanceAddress = value; }
        }

        private string _InstanceAddress2;
        [Column(Name = "InstanceAddress2", DataType = "String")]
        public string InstanceAddress2
        {
            get { return _InstanceAddress2; }
            set { _InstanceAddress2 = value; }
        }

        private decimal _Discount;
        [Column(Name = "Discount", DataType = "Decimal")]
        public decimal Discount
        {
            get { return _Discount; }
            set { _Discount = value; }
        }

        /// <summary>
        /// TotalInstance is a double while TotalAR and Discount are decimal. Combining them needs
        /// an explicit cast, and a double cannot hold every decimal fraction exactly, so 0.1 is
        /// stored as a nearby binary value.
        /// </summary>
        private double _TotalInstance;
        [Column(Name = "TotalInstance", DataType = "Double")]
        public double TotalInstance
        {
            get { return _TotalInstance; }
            set { _TotalInstance = value; }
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

        private string _ServiceCode;
        [Column(Name = "ServiceCode", DataType = "String")]
        public string ServiceCode
        {
            get { return _ServiceCode; }
            set { _ServiceCode = value; }
        }

        /// <summary>
        /// The column name repeats the property's spelling ServinceName exactly, next to
        /// ServiceCode; code matching by name must use this spelling.
        /// </summary>
        private string _ServinceName;
        [Column(Name = "ServinceName", DataType = "String")]
        public string ServinceName
        {
            get { return _ServinceName; }
            set { _ServinceName = value; }
        }

        /// <summary>
        /// ServiceQty is a double, so fractional quantities are accepted and nothing rounds or
        /// rejects a negative value.
        /// </summary>
        private double _ServiceQty;
        [Column(Name = "ServiceQty", DataType = "Double")]
        public double ServiceQty
        {
            get { return _ServiceQty; }
            set { _ServiceQty = value; }
        }
        

        private string _DoctorName;
        [Column(Name = "DoctorName", DataType = "String")]
        public string DoctorName
        {
            get { return _DoctorName; }
            set { _DoctorName = value; }
        }

        private string _InstancePhone;
        [Column(Name = "InstancePhone", DataType = "String")]
        public string InstancePhone
        {
            get { return _InstancePhone; }
            set { _InstancePhone = value; }
        }

        private string _InstanceFax;
        [Column(Name = "InstanceFax", DataType = "String")]
        public string InstanceFax
        {
            get { return _InstanceFax; }
            set { _InstanceFax = value; }
        }

        /// <summary>
        /// InDate and ExitDate are non-nullable. A row with no exit date reads as
        /// DateTime.MinValue, and nothing checks that ExitDate is not before InDate.
        /// </summary>
        private DateTime _InDate;
        [Column(Name = "InDate", DataType = "DateTime")]
        public DateTime InDate
        {
            get { return _InDate; }
            set { _InDate = value; }
        }

        private DateTime _ExitDate;
        [Column(Name = "ExitDate", DataType = "DateTime")]
        public DateTime ExitDate
        {
            get { return _ExitDate; }
            set { _ExitDate = value; }
        }

        private string _Descriptions;
        [Column(Name = "Descriptions", DataType = "String")]
        public string Descriptions
        {
            get { return _Descriptions; }
            set { _Descriptions = value; }
        }
        
        /// <summary>
        /// The hospital city, email, phone and fax fields sit beside the InstancePhone and
        /// InstanceFax fields, and the two groups are set separately.
        /// </summary>
        private string _HospitalCity;
        [Column(Name = "HospitalCity", DataType = "String")]
        public string HospitalCity
        {
            get { return _HospitalCity; }
            set { _HospitalCity = value; }
        }

        private string _Email;
        [Column(Name = "Email", DataType = "String")]
        public string Email
        {
            get { return _Email; }
            set { _Email = value; }
        }

        private string _HospitalPhone;
        [Column(Name = "HospitalPhone", DataType = "String")]
        public string HospitalPhone
        {
            get { return _HospitalPhone; }
            set { _HospitalPhone = value; }
        }

        private string _HospitalFax;
        [Column(Name = "HospitalFax", DataType = "String")]
        public string HospitalFax
        {
            get { return _HospitalFax; }
            set { _HospitalFax = value; }
        }

    }
}
