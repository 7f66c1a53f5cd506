/*
 * Carries the values of one record from the source named vFinanceAROutstandingCompany. Its
 * seventeen private fields each sit behind a public get/set property whose Column attribute gives
 * the column name and type as text. The amounts GrandTotal, PaymentAmount and Outstanding are
 * stored side by side, but no property derives one from another, so keeping them consistent is
 * left to whoever fills the object.
 */
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service

{
    /// <summary>
    /// Serializable lets formatters copy these private fields by name, so renaming a field changes
    /// the serialized form.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceAROutstandingCompany")]
    public class vFinanceAROutstandingCompany

    {
        #region Variable Members

        /// <summary>
        /// Fresh values are null for strings, 0m for decimals and DateTime.MinValue for ARDate and
        /// RegistrationDate.
        /// </summary>
        private string _ARNo;
        private string _RegistrationNo;
        private string _MedicalNo;
        private string _FirstName;
        private string _LastName;
        private string _InstanceCode;
        private string _InvoiceNo;
        /// <summary>
        /// TotalAR and Discount are separate decimals. A discount of 50 on a TotalAR of 300 does
        /// not lower TotalAR, because nothing here nets them.
        /// </summary>
        private decimal _TotalAR;
        private decimal _Discount;
        private string _AppID;
        private string _AppName;
        private DateTime _ARDate;
        private DateTime _RegistrationDate;
        private string _InstanceName;
        private decimal _GrandTotal;
        private decimal _PaymentAmount;
        private decimal _Outstanding;

        #endregion

        #region Public Properties

        /// <summary>
        /// Column Name and property name are identical throughout, and DataType gives the
        /// property's CLR type name.
        /// </summary>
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

        /// <summary>
        /// The name is split into FirstName and LastName, and no member joins them into a single
        /// display name.
        /// </summary>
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

        [Column(Name = "InstanceCode", DataType = "String")]
        public string InstanceCode
        {
            get
            {
                return this._InstanceCode;
            }
            set
            {
                this._InstanceCode = value;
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

        [Column(Name = "Discount", DataType = "Decimal")]
        public decimal Discount
        {
            get
            {
                return this._Discount;
            }
            set
            {
                this._Discount = value;
            }
        }

        /// <summary>
        /// AppID is spelled with a capital D, matching vFinanceARNoticeLetter but not AppId in
        /// vFinanceARPersonal.
        /// </summary>
        [Column(Name = "AppID", DataType = "String")]
        public string AppID
        {
            get
            {
                return this._AppID;
            }
            set
            {
                this._AppID = value;
            }
        }

        [Column(Name = "AppName", DataType = "String")]
        public string AppName
        {
            get
            {
                return this._AppName;
            }
            set
            {
                this._AppName = value;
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

        /// <summary>
        /// RegistrationDate and ARDate are independent, and no ordering between them is enforced.
        /// </summary>
        [Column(Name = "RegistrationDate", DataType = "DateTime")]
        public DateTime RegistrationDate
        {
            get
            {
                return this._RegistrationDate;
            }
            set
            {
                this._RegistrationDate = value;
            }
        }

        [Column(Name = "InstanceName", DataType = "String")]
        public string InstanceName
        {
            get
            {
                return this._InstanceName;
            }
            set
            {
                this._InstanceName = value;
            }
        }

        /// <summary>
        /// Setting GrandTotal to 1000 and PaymentAmount to 400 leaves Outstanding at whatever it
        /// held before, 0m on a fresh object, not 600.
        /// </summary>
        [Column(Name = "GrandTotal", DataType = "Decimal")]
        public decimal GrandTotal
        {
            get
            {
                return this._GrandTotal;
            }
            set
            {
                this._GrandTotal = value;
            }
        }

        [Column(Name = "PaymentAmount", DataType = "Decimal")]
        public decimal PaymentAmount
        {
            get
            {
                return this._PaymentAmount;
            }
            set
            {
                this._PaymentAmount = value;
            }
        }

        /// <summary>
        /// Outstanding is a plain stored value: its getter returns the field rather than computing
        /// a balance.
        /// </summary>
        [Column(Name = "Outstanding", DataType = "Decimal")]
        public decimal Outstanding
        {
            get
            {
                return this._Outstanding;
            }
            set
            {
                this._Outstanding = value;
            }
        }

        #endregion
    }
}
