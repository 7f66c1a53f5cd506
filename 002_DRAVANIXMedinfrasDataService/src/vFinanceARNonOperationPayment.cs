/*
 * Holds one row of the vFinanceARNonOperationPayment view. Each public property wraps a private
 * field and carries a Column attribute naming its column, with a DataType string that matches the
 * property's CLR type. Getters and setters only read and write their field, so there is no
 * validation, no computed value and no required order for setting properties. Each row combines a
 * transaction with its payment details, the invoice it refers to, amounts, and instance name and
 * address columns.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] exposes the 18 private fields to field-based formatters by name, so renaming
    /// or retyping one changes the serialized form.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceARNonOperationPayment")]
    public class vFinanceARNonOperationPayment
    {
        #region Model Structure
        private string _TransactionNo;
        private string _InstanceCode;
        private string _InstanceName;
        private string _InstanceNameHD;
        /// <summary>
        /// TransactionDate, GiroDate and InvoiceDate are non-nullable DateTime values, so a row
        /// with no giro date still holds a date, which is DateTime.MinValue if never assigned.
        /// </summary>
        private DateTime _TransactionDate;
        private DateTime _GiroDate;
        private string _PaymentType;
        private string _Payment;
        private string _GiroNo;
        private string _InvoiceNo;
        private DateTime _InvoiceDate;
        /// <summary>
        /// PaymentAmount and TotalPayment are separate stored decimals; nothing in this class sums
        /// payments into TotalPayment or checks that one bounds the other.
        /// </summary>
        private decimal _PaymentAmount;
        private string _Descriptions;
        private string _Updater;
        private string _UserName;
        private decimal _TotalPayment;
        private string _InstanceAddress;
        private string _InstanceAddress2;

        /// <summary>
        /// Column Name repeats the property name and DataType names its CLR type, so keep both in
        /// step when editing a property.
        /// </summary>
        [Column(Name = "TransactionNo", DataType = "String")]
        public string TransactionNo
        {
            get { return _TransactionNo; }
            set { _TransactionNo = value; }
        }

        [Column(Name = "InstanceCode", DataType = "String")]
        public string InstanceCode
        {
            get { return _InstanceCode; }
            set { _InstanceCode = value; }
        }

        [Column(Name = "InstanceName", DataType = "String")]
        public string InstanceName
        {
            get { return _InstanceName; }
            set { _InstanceName = value; }
        }

        [Column(Name = "InstanceNameHD", DataType = "String")]
        public string InstanceNameHD
        {
            get { return _InstanceNameHD; }
            set { _InstanceNameHD = value; }
        }

        [Column(Name = "TransactionDate", DataType = "DateTime")]
        public DateTime TransactionDate
        {
            get { return _TransactionDate; }
            set { _TransactionDate = value; }
        }

        [Column(Name = "GiroDate", DataType = "DateTime")]
        public DateTime GiroDate
        {
            get { return _GiroDate; }
            set { _GiroDate = value; }
        }

        /// <summary>
        /// PaymentType and Payment are both free strings, and no set of allowed values is enforced
        /// here.
        /// </summary>
        [Column(Name = "PaymentType", DataType = "String")]
        public string PaymentType
        {
            get { return _PaymentType; }
            set { _PaymentType = value; }
        }

        [Column(Name = "Payment", DataType = "String")]
        public string Payment
        {
            get { return _Payment; }
            set { _Payment = value; }
        }

        [Column(Name = "GiroNo", DataType = "String")]
        public string GiroNo
        {
            get { return _GiroNo; }
            set { _GiroNo = value; }
        }

        [Column(Name = "InvoiceNo", DataType = "String")]
        public string InvoiceNo
        {
            get { return _InvoiceNo; }
            set { _InvoiceNo = value; }
        }

        [Column(Name = "InvoiceDate", DataType = "DateTime")]
        public DateTime InvoiceDate
        {
            get { return _InvoiceDate; }
            set { _InvoiceDate = value; }
        }

        [Column(Name = "PaymentAmount", DataType = "Decimal")]
        public decimal PaymentAmount
        {
            get { return _PaymentAmount; }
            set { _PaymentAmount = value; }
        }

        [Column(Name = "Descriptions", DataType = "String")]
        public string Descriptions
        {
            get { return _Descriptions; }
            set { _Descriptions = value; }
        }

        [Column(Name = "Updater", DataType = "String")]
        public string Updater
        {
            get { return _Updater; }
            set { _Updater = value; }
        }

        /// <summary>
        /// UserName is capitalised here, while vFinanceARNonOperation maps a lowercase username
        /// column; each Column Name must match its own source exactly.
        /// </summary>
        [Column(Name = "UserName", DataType = "String")]
        public string UserName
        {
            get { return _UserName; }
            set { _UserName = value; }
        }

        [Column(Name = "TotalPayment", DataType = "Decimal")]
        public decimal TotalPayment
        {
            get { return _TotalPayment; }
            set { _TotalPayment = value; }
        }

        [Column(Name = "InstanceAddress", DataType = "String")]
        public string InstanceAddress
        {
            get { return _InstanceAddress; }
            set { _InstanceAddress = value; }
        }

        [Column(Name = "InstanceAddress2", DataType = "String")]
        public string InstanceAddress2
        {
            get { return _InstanceAddress2; }
            set { _InstanceAddress2 = value; }
        }
        #endregion
    }
}
