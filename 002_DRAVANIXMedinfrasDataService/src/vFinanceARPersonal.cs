/*
 * Carries the values of one record from the source named vFinanceARPersonal. Its twenty-two
 * private fields cover the receivable, invoice, patient, address, bank and user details, each
 * behind a public get/set property tagged with a Column attribute. Accessors only read or store
 * the field, so the object enforces no relation between members and can be filled in any order.
 */
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service

{
    /// <summary>
    /// Serializable exposes these private fields to formatter-based serialization by name, so their
    /// names act as the stored layout.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceARPersonal")]
    public class vFinanceARPersonal

    {
        #region Variable Members

        /// <summary>
        /// A new instance has null strings, 0m for TotalAR, 0 for InvoiceDue and DateTime.MinValue
        /// for ARDate, InvoiceDate and InDate.
        /// </summary>
        private string _AppId;
        private string _ARNo;
        private DateTime _ARDate;
        private string _InvoiceNo;
        private DateTime _InvoiceDate;
        /// <summary>
        /// InvoiceDue is the only int member in these classes. It is stored as given, so negative
        /// values or zero pass through unchanged.
        /// </summary>
        private int _InvoiceDue;
        private string _RegistrationNo;
        private string _MedicalNo;
        private string _FirstName;
        private string _LastName;
        private string _Address;
        private string _Address2;
        private string _BankCode;
        private string _BankName;
        private string _AccountNo;
        private decimal _TotalAR;
        private string _AdminCode;
        private string _Sex;
        private DateTime _InDate;
        private string _UserUpdater;
        private string _UserName;
        private string _Descriptions;

        #endregion

        #region Public Properties

        /// <summary>
        /// AppId uses a lowercase d here, unlike AppID in vFinanceARNoticeLetter and
        /// vFinanceAROutstandingCompany, so a caller handling these types together must use each
        /// spelling as declared.
        /// </summary>
        [Column(Name = "AppId", DataType = "String")]
        public string AppId
        {
            get
            {
                return this._AppId;
            }
            set
            {
                this._AppId = value;
            }
        }

        [Column(Name = "ARNo", DataType = "String")]
        public string ARNo
        {
            get
            {
                return this._ARNo;
            }
            set
            {
                this._ARNo = value;
            }
        }

        [Column(Name = "ARDate", DataType = "DateTime")]
        public DateTime ARDate
        {
            get
            {
                return this._ARDate;
            }
            set
            {
                this._ARDate = value;
            }
        }

        [Column(Name = "InvoiceNo", DataType = "String")]
        public string InvoiceNo
        {
            get
            {
                return this._InvoiceNo;
            }
            set
            {
                this._InvoiceNo = value;
            }
        }

        /// <summary>
        /// InvoiceDate and InvoiceDue are not combined here. An InvoiceDate of the 1st and an
        /// InvoiceDue of 30 yields no computed date, and any such date has to be produced by the
        /// caller.
        /// </summary>
        [Column(Name = "InvoiceDate", DataType = "DateTime")]
        public DateTime InvoiceDate
        {
            get
            {
                return this._InvoiceDate;
            }
            set
            {
                this._InvoiceDate = value;
            }
        }

        /// <summary>
        /// Its DataType is Int32, the CLR name of int, which keeps the same pattern as the String,
        /// DateTime and Decimal entries elsewhere.
        /// </summary>
        [Column(Name = "InvoiceDue", DataType = "Int32")]
        public int InvoiceDue
        {
            get
            {
                return this._InvoiceDue;
            }
            set
            {
                this._InvoiceDue = value;
            }
        }

        [Column(Name = "RegistrationNo", DataType = "String")]
        public string RegistrationNo
        {
            get
            {
                return this._RegistrationNo;
            }
            set
            {
                this._RegistrationNo = value;
            }
        }

        [Column(Name = "MedicalNo", DataType = "String")]
        public string MedicalNo
        {
            get
            {
                return this._MedicalNo;
            }
            set
            {
                this._MedicalNo = value;
            }
        }

        [Column(Name = "FirstName", DataType = "String")]
        public string FirstName
        {
            get
            {
                return this._FirstName;
            }
            set
            {
                this._FirstName = value;
            }
        }

        [Column(Name = "LastName", DataType = "String")]
        public string LastName
        {
            get
            {
                return this._LastName;
            }
            set
            {
                this._LastName = value;
            }
        }

        /// <summary>
        /// Address and Address2 are two separate strings, and no member joins them or requires the
        /// first before the second.
        /// </summary>
        [Column(Name = "Address", DataType = "String")]
        public string Address
        {
            get
            {
                return this._Address;
            }
            set
            {
                this._Address = value;
            }
        }

        [Column(Name = "Address2", DataType = "String")]
        public string Address2
        {
            get
            {
                return this._Address2;
            }
            set
            {
                this._Address2 = value;
            }
        }

        /// <summary>
        /// BankCode, BankName and AccountNo are assigned independently, and no check links them.
        /// </summary>
        [Column(Name = "BankCode", DataType = "String")]
        public string BankCode
        {
            get
            {
                return this._BankCode;
            }
            set
            {
                this._BankCode = value;
            }
        }

        [Column(Name = "BankName", DataType = "String")]
        public string BankName
        {
            get
            {
                return this._BankName;
            }
            set
            {
                this._BankName = value;
            }
        }

        [Column(Name = "AccountNo", DataType = "String")]
        public string AccountNo
        {
            get
            {
                return this._AccountNo;
            }
            set
            {
                this._AccountNo = value;
            }
        }

        /// <summary>
        /// TotalAR accepts any decimal without rounding, sign check or link to another member.
        /// </summary>
        [Column(Name = "TotalAR", DataType = "Decimal")]
        public decimal TotalAR
        {
            get
            {
                return this._TotalAR;
            }
            set
            {
                this._TotalAR = value;
            }
        }

        [Column(Name = "AdminCode", DataType = "String")]
        public string AdminCode
        {
            get
            {
                return this._AdminCode;
            }
            set
            {
                this._AdminCode = value;
            }
        }

        [Column(Name = "Sex", DataType = "String")]
        public string Sex
        {
            get
            {
                return this._Sex;
            }
            set
            {
                this._Sex = value;
            }
        }

        [Column(Name = "InDate", DataType = "DateTime")]
        public DateTime InDate
        {
            get
            {
                return this._InDate;
            }
            set
            {
                this._InDate = value;
            }
        }

        /// <summary>
        /// UserUpdater and UserName are separate strings, and nothing here keeps one derived from
        /// the other.
        /// </summary>
        [Column(Name = "UserUpdater", DataType = "String")]
        public string UserUpdater
        {
            get
            {
                return this._UserUpdater;
            }
            set
            {
                this._UserUpdater = value;
            }
        }

        [Column(Name = "UserName", DataType = "String")]
        public string UserName
        {
            get
            {
                return this._UserName;
            }
            set
            {
                this._UserName = value;
            }
        }

        /// <summary>
        /// Descriptions, like every other string here, may be null or empty, since the setter
        /// stores whatever it receives.
        /// </summary>
        [Column(Name = "Descriptions", DataType = "String")]
        public string Descriptions
        {
            get
            {
                return this._Descriptions;
            }
            set
            {
                this._Descriptions = value;
            }
        }

        #endregion
    }
}
