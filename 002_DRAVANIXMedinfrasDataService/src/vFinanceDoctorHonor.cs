/*
 * Holds one row of the vFinanceDoctorHonor view as Column-attributed properties over private
 * fields. The columns cover patient, service, doctor and specialty identifiers, a set of decimal
 * amounts, dates, and hospital contact details. Beyond these stored properties, jnpasien turns the
 * AppID code into a display string: its getter switches on AppID, writes the matching string into
 * the public nama field and returns nama. nama is therefore state shared between that getter and
 * any caller that writes it directly, and jnpasien's result depends on AppID being set before the
 * read. Neither jnpasien nor nama carries a Column attribute.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Field-based formatters write the 33 private fields and the public nama field, while jnpasien
    /// has no backing field and is recomputed from AppID on every read.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceDoctorHonor")]
    public class vFinanceDoctorHonor
    {
        #region Model Structure
        /// <summary>
        /// AppID is the input to jnpasien, and only the exact codes RD, RI, RJ, MD and MCU map to a
        /// name.
        /// </summary>
        private string _AppID;
        private decimal _CardFee;
        private string _TransactionNo;
        /// <summary>
        /// ID is stored as a decimal with DataType Decimal, not as an integer type.
        /// </summary>
        private decimal _ID;
        private string _RegistrationNo;
        private string _MedicalRecordNo;
        private string _PatientName;
        private string _PatientName2;
        private string _ServiceCode;
        private string _ServiceName;
        private string _EviNo;
        /// <summary>
        /// Bruto, HospitalService, Gross, DoctorService, Refferal, Tools, Tax and HospitalService2
        /// are each stored as read. The class computes none of them from the others, so any
        /// relation between them, such as a gross equalling a sum of parts, comes only from the
        /// data.
        /// </summary>
        private decimal _Bruto;
        private decimal _HospitalService;
        private decimal _Gross;
        private decimal _DoctorService;
        private decimal _Refferal;
        private decimal _Tools;
        private decimal _Tax;
        /// <summary>
        /// PaymentDate and ProcessDate are non-nullable DateTime values and read DateTime.MinValue
        /// when never assigned.
        /// </summary>
        private DateTime _PaymentDate;
        private string _DoctorCode;
        private string _DoctorName;
        private string _SpecialtyCode;
        private string _SpecialtyName;
        /// <summary>
        /// Paid is an int matching its Int32 DataType, and the class attaches no meaning to
        /// particular values.
        /// </summary>
        private int _Paid;
        private DateTime _ProcessDate;
        private string _TransactionCode;
        private string _TransactionName;
        private string _GroupName;
        private decimal _HospitalService2;
        private string _almrs2;
        private string _email;
        private string _noteleponrs1;
        private string _nofaxrs;

        /// <summary>
        /// Column Name strings repeat the property names and DataType matches each CLR type, so a
        /// type change needs both edited together.
        /// </summary>
        [Column(Name = "AppID", DataType = "String")]
        public string AppID
        {
            get { return _AppID; }
            set { _AppID = value; }
        }

        [Column(Name = "CardFee", DataType = "Decimal")]
        public decimal CardFee
        {
            get { return _CardFee; }
            set { _CardFee = value; }
        }

        [Column(Name = "TransactionNo", DataType = "String")]
        public string TransactionNo
        {
            get { return _TransactionNo; }
            set { _TransactionNo = value; }
        }

        [Column(Name = "ID", DataType = "Decimal")]
        public decimal ID
        {
            get { return _ID; }
            set { _ID = value; }
        }

        [Column(Name = "RegistrationNo", DataType = "String")]
        public string RegistrationNo
        {
            get { return _RegistrationNo; }
            set { _RegistrationNo = value; }
        }

        [Column(Name = "MedicalRecordNo", DataType = "String")]
        public string MedicalRecordNo
        {
            get { return _MedicalRecordNo; }
            set { _MedicalRecordNo = value; }
        }

        [Column(Name = "PatientName", DataType = "String")]
        public string PatientName
        {
            get { return _PatientName; }
            set { _PatientName = value; }
        }

        [Column(Name = "PatientName2", DataType = "String")]
        public string PatientName2
        {
            get { return _PatientName2; }
            set { _PatientName2 = value; }
        }

        [Column(Name = "ServiceCode", DataType = "String")]
        public string ServiceCode
        {
            get { return _ServiceCode; }
            set { _ServiceCode = value; }
        }

        [Column(Name = "ServiceName", DataType = "String")]
        public string ServiceName
        {
            get { return _ServiceName; }
            set { _ServiceName = value; }
        }

        [Column(Name = "EviNo", DataType = "String")]
        public string EviNo
        {
            get { return _EviNo; }
            set { _EviNo = value; }
        }

        [Column(Name = "Bruto", DataType = "Decimal")]
        public decimal Bruto
        {
            get { return _Bruto; }
            set { _Bruto = value; }
        }

        [Column(Name = "HospitalService", DataType = "Decimal")]
        public decimal HospitalService
        {
            get { return _HospitalService; }
            set { _HospitalService = value; }
        }

        [Column(Name = "Gross", DataType = "Decimal")]
        public decimal Gross
        {
            get { return _Gross; }
            set { _Gross = value; }
        }

        [Column(Name = "DoctorService", DataType = "Decimal")]
        public decimal DoctorService
        {
            get { return _DoctorService; }
            set { _DoctorService = value; }
        }

        [Column(Name = "Refferal", DataType = "Decimal")]
        public decimal Refferal
        {
            get { return _Refferal; }
            set { _Refferal = value; }
        }

        [Column(Name = "Tools", DataType = "Decimal")]
        public decimal Tools
        {
            get { return _Tools; }
            set { _Tools = value; }
        }

        [Column(Name = "Tax", DataType = "Decimal")]
        public decimal Tax
        {
            get { return _Tax; }
            set { _Tax = value; }
        }

        [Column(Name = "PaymentDate", DataType = "DateTime")]
        public DateTime PaymentDate
        {
            get { return _PaymentDate; }
            set { _PaymentDate = value; }
        }

        [Column(Name = "DoctorCode", DataType = "String")]
        public string DoctorCode
        {
            get { return _DoctorCode; }
            set { _DoctorCode = value; }
        }

        [Column(Name = "DoctorName", DataType = "String")]
        public string DoctorName
        {
            get { return _DoctorName; }
            set { _DoctorName = value; }
        }

        [Column(Name = "SpecialtyCode", DataType = "String")]
        public string SpecialtyCode
        {
            get { return _SpecialtyCode; }
            set { _SpecialtyCode = value; }
        }

        [Column(Name = "SpecialtyName", DataType = "String")]
        public string SpecialtyName
        {
            get { return _SpecialtyName; }
            set { _SpecialtyName = value; }
        }

        [Column(Name = "Paid", DataType = "Int32")]
        public int Paid
        {
            get { return _Paid; }
            set { _Paid = value; }
        }

        [Column(Name = "ProcessDate", DataType = "DateTime")]
        public DateTime ProcessDate
        {
            get { return _ProcessDate; }
            set { _ProcessDate = value; }
        }

        [Column(Name = "TransactionCode", DataType = "String")]
        public string TransactionCode
        {
            get { return _TransactionCode; }
            set { _TransactionCode = value; }
        }

        [Column(Name = "TransactionName", DataType = "String")]
        public string TransactionName
        {
            get { return _TransactionName; }
            set { _TransactionName = value; }
        }

        [Column(Name = "GroupName", DataType = "String")]
        public string GroupName
        {
            get { return _GroupName; }
            set { _GroupName = value; }
        }

        [Column(Name = "HospitalService2", DataType = "Decimal")]
        public decimal HospitalService2
        {
            get { return _HospitalService2; }
            set { _HospitalService2 = value; }
        }

        /// <summary>
        /// almrs2, email, noteleponrs1 and nofaxrs keep lowercase column names, which must stay
        /// spelled exactly as in the source.
        /// </summary>
        [Column(Name = "almrs2", DataType = "String")]
        public string almrs2
        {
            get { return _almrs2; }
            set { _almrs2 = value; }
        }

        [Column(Name = "email", DataType = "String")]
        public string email
        {
            get { return _email; }
            set { _email = value; }
        }

        [Column(Name = "noteleponrs1", DataType = "String")]
        public string noteleponrs1
        {
            get { return _noteleponrs1; }
            set { _noteleponrs1 = value; }
        }

        [Column(Name = "nofaxrs", DataType = "String")]
        public string nofaxrs
        {
            get { return _nofaxrs; }
            set { _nofaxrs = value; }
        }
        #endregion

        /// <summary>
        /// jnpasien is getter-only and has no Column attribute. Reading it has side effects,
        /// because each read may overwrite nama.
        /// </summary>
        public string jnpasien
        {
            get { 
                // The switch on a string is case-sensitive and has no default. A null AppID, a
                // lowercase code such as rd, or any other value matches no case and leaves nama
                // untouched.
                switch (AppID)
                {
                    // For example, with AppID = "RD" this case assigns "Rawat Darurat" to nama,
                    // break leaves the switch, and the getter returns that same string.
                    case "RD": nama = "Rawat Darurat";
                        break;
                    case "RI": nama = "Rawat Inap";
                        break;
                    case "RJ": nama = "Rawat Jalan";
                        break;
                    case "MD": nama = "Medical Diagnostic";
                        break;
                    // MCU is the only three-letter code, and AppID must equal it exactly, with no
                    // trimming of surrounding spaces.
                    case "MCU": nama = "Medical Check Up";
                        break;
                }
                // The getter returns the field nama rather than a local. An unmatched AppID
                // therefore yields string.Empty on a fresh object, but after an earlier read with
                // AppID "RI" it yields "Rawat Inap" even if AppID has since changed.
                return nama;
            }
        }

        /// <summary>
        /// nama is public and writable, so callers can change it directly; the next read of
        /// jnpasien overwrites it only when AppID matches a case.
        /// </summary>
        public string nama = string.Empty;
    }
}
