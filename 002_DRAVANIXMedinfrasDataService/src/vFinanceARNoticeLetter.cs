/*
 * Carries the values of one record from the source named vFinanceARNoticeLetter. Nineteen private
 * fields cover the receivable, transaction, patient, instance, bank and payment details, and each
 * is exposed through a get/set property tagged with a Column attribute. No member computes,
 * validates or depends on another, so every value is exactly what the last setter stored.
 */
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service

{
    /// <summary>
    /// With Serializable, formatter-based serialization writes the private fields below by name, so
    /// their names and types form the stored shape of this object.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceARNoticeLetter")]
    public class vFinanceARNoticeLetter

    {
        #region Variable Members

        /// <summary>
        /// Until assigned, the strings are null, the three DateTime fields hold DateTime.MinValue
        /// and the four decimals hold 0m.
        /// </summary>
        private string _ARNo;
        private string _InvoiceNo;
        private string _TransactionNo;
        /// <summary>
        /// The field, property and Column Name all use the spelling TrasactionDate, while the
        /// neighbouring member is TransactionNo. Anything that looks the column up by name has to
        /// use this exact spelling.
        /// </summary>
        private DateTime _TrasactionDate;
        private string _AppID;
        private string _AppName;
        private string _PatientName;
        private DateTime _ARDate;
        /// <summary>
        /// TotalAR, Discount, PaymentDetail and PaymentGlobal are stored separately. With TotalAR
        /// 1000 and Discount 100, TotalAR still reads 1000, because no net figure is computed here.
        /// </summary>
        private decimal _TotalAR;
        private string _InstanceCode;
        private string _InstanceName;
        private string _InstanceAddress;
        private string _BankCode;
        private string _BankName;
        private string _AccountNo;
        private decimal _Discount;
        private string _PaymentType;
        private decimal _PaymentDetail;
        private decimal _PaymentGlobal;

        #endregion

        #region Public Properties

        /// <summary>
        /// Each Column Name equals the property name, and each DataType names the property's CLR
        /// type, so the two are changed together.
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

        [Column(Name = "TransactionNo", DataType = "String")]
        public string TransactionNo
        {
            get
            {
                return this._TransactionNo;
            }
            set
            {
                this._TransactionNo = value;
            }
        }

        [Column(Name = "TrasactionDate", DataType = "DateTime")]
        public DateTime TrasactionDate
        {
            get
            {
                return this._TrasactionDate;
            }
            set
            {
                this._TrasactionDate = value;
            }
        }

        /// <summary>
        /// AppID uses a capital D here, while vFinanceARPersonal spells it AppId. Shared code
        /// cannot address both with one member name.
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

        /// <summary>
        /// PatientName is a single string here, whereas vFinanceAROutstandingCompany and
        /// vFinanceARPersonal keep FirstName and LastName apart.
        /// </summary>
        [Column(Name = "PatientName", DataType = "String")]
        public string PatientName
        {
            get
            {
                return this._PatientName;
            }
            set
            {
                this._PatientName = value;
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

        [Column(Name = "InstanceAddress", DataType = "String")]
        public string InstanceAddress
        {
            get
            {
                return this._InstanceAddress;
            }
            set
            {
                this._InstanceAddress = value;
            }
        }

        /// <summary>
        /// BankCode, BankName and AccountNo are set independently, and nothing ties a code to its
        /// name.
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
        /// PaymentType is free text: the setter accepts any string, null included, without checking
        /// it against a list.
        /// </summary>
        [Column(Name = "PaymentType", DataType = "String")]
        public string PaymentType
        {
            get
            {
                return this._PaymentType;
            }
            set
            {
                this._PaymentType = value;
            }
        }

        [Column(Name = "PaymentDetail", DataType = "Decimal")]
        public decimal PaymentDetail
        {
            get
            {
                return this._PaymentDetail;
            }
            set
            {
                this._PaymentDetail = value;
            }
        }

        /// <summary>
        /// The last setter, like all the others, stores the decimal unchanged, with no rounding and
        /// no sign check.
        /// </summary>
        [Column(Name = "PaymentGlobal", DataType = "Decimal")]
        public decimal PaymentGlobal
        {
            get
            {
                return this._PaymentGlobal;
            }
            set
            {
                this._PaymentGlobal = value;
            }
        }

        #endregion
    }
}
