/*
 * Carries the values of one record from the source named vFinanceARPersonalPayment. Seventeen
 * private fields hold transaction, patient, giro, invoice, payment and user values, each read and
 * written through a property whose Column attribute repeats its name and type. No accessor
 * calculates anything, so PaymentAmount and TotalPayment stay exactly as set, and their agreement
 * depends on the caller.
 */
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service

{
    /// <summary>
    /// As a Serializable class, its private fields are what formatter-based serialization writes,
    /// keyed by field name.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceARPersonalPayment")]
    public class vFinanceARPersonalPayment

    {
        #region Variable Members

        /// <summary>
        /// Fresh defaults are null for strings, 0m for PaymentAmount and TotalPayment, and
        /// DateTime.MinValue for the three dates.
        /// </summary>
        private string _TransactionNo;
        private string _MedicalNo;
        private string _PatientName;
        private string _PatientLastName;
        private string _Gender;
        private DateTime _TransactionDate;
        /// <summary>
        /// GiroDate holds DateTime.MinValue until assigned, so a record without one is seen through
        /// that value rather than through null.
        /// </summary>
        private DateTime _GiroDate;
        private string _PaymentType;
        private string _Payment;
        private string _GiroNo;
        private string _InvoiceNo;
        private DateTime _InvoiceDate;
        private decimal _PaymentAmount;
        private string _Descriptions;
        private string _Updater;
        private string _UserName;
        private decimal _TotalPayment;

        #endregion

        #region Public Properties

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
        /// PatientName and PatientLastName are kept apart, and no member builds a combined name
        /// from them.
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

        [Column(Name = "PatientLastName", DataType = "String")]
        public string PatientLastName
        {
            get
            {
                return this._PatientLastName;
            }
            set
            {
                this._PatientLastName = value;
            }
        }

        [Column(Name = "Gender", DataType = "String")]
        public string Gender
        {
            get
            {
                return this._Gender;
            }
            set
            {
                this._Gender = value;
            }
        }

        [Column(Name = "TransactionDate", DataType = "DateTime")]
        public DateTime TransactionDate
        {
            get
            {
                return this._TransactionDate;
            }
            set
            {
                this._TransactionDate = value;
            }
        }

        [Column(Name = "GiroDate", DataType = "DateTime")]
        public DateTime GiroDate
        {
            get
            {
                return this._GiroDate;
            }
            set
            {
                this._GiroDate = value;
            }
        }

        /// <summary>
        /// PaymentType and Payment are two unrelated strings here, and no check ties one to the
        /// other.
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

        [Column(Name = "Payment", DataType = "String")]
        public string Payment
        {
            get
            {
                return this._Payment;
            }
            set
            {
                this._Payment = value;
            }
        }

        [Column(Name = "GiroNo", DataType = "String")]
        public string GiroNo
        {
            get
            {
                return this._GiroNo;
            }
            set
            {
                this._GiroNo = value;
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
        /// PaymentAmount and TotalPayment are independent. Setting PaymentAmount to 250 twice still
        /// leaves TotalPayment at its old value, since no sum is kept.
        /// </summary>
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

        /// <summary>
        /// This class uses Updater where vFinanceARPersonal uses UserUpdater, so code moving values
        /// between them has to map the names itself.
        /// </summary>
        [Column(Name = "Updater", DataType = "String")]
        public string Updater
        {
            get
            {
                return this._Updater;
            }
            set
            {
                this._Updater = value;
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
        /// The last setter stores the decimal as received, with no rounding or range check.
        /// </summary>
        [Column(Name = "TotalPayment", DataType = "Decimal")]
        public decimal TotalPayment
        {
            get
            {
                return this._TotalPayment;
            }
            set
            {
                this._TotalPayment = value;
            }
        }

        #endregion
    }
}
