/*
 * Holds one row of the vFinanceARNonOperationalNoticeLetter view as one flat record. Each row
 * combines AR fields, a transaction number and date, instance address, bank account details, a
 * service name, and a payment type and amount. Each property simply reads or writes its private
 * field under a Column attribute whose DataType string matches the property's type. No values are
 * computed or validated, and properties may be set in any order.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] makes the 16 private fields visible to field-based formatters by name, so
    /// renaming a field changes the serialized form.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceARNonOperationalNoticeLetter")]
    public class vFinanceARNonOperationalNoticeLetter
    {
        #region Model Structure
        private string _ARNo;
        private DateTime _ARDate;
        private string _InvoiceNo;
        private string _TransactionNo;
        /// <summary>
        /// ARDate and TransactionDate cannot be null, so an unset date reads as DateTime.MinValue.
        /// </summary>
        private DateTime _TransactionDate;
        /// <summary>
        /// TotalAR and PaymentAmount are independent stored decimals; the class neither subtracts
        /// payments from TotalAR nor checks how the two relate.
        /// </summary>
        private decimal _TotalAR;
        private string _InstanceCode;
        private string _InstanceName;
        private string _InstanceAddress;
        private string _InstanceAddress2;
        private string _BankCode;
        private string _BankName;
        /// <summary>
        /// AccountNo is a string, so leading zeros and separators in an account number are kept as
        /// given.
        /// </summary>
        private string _AccountNo;
        private string _ServiceName;
        private string _PaymentType;
        private decimal _PaymentAmount;

        /// <summary>
        /// Each Column attribute gives the column name and a type string (String, DateTime or
        /// Decimal here), and a changed property type needs its DataType updated to match.
        /// </summary>
        [Column(Name = "ARNo", DataType = "String")]
        public string ARNo
        {
            get { return _ARNo; }
            // Setters store whatever they receive, including null, without trimming or validation.
            set { _ARNo = value; }
        }

        [Column(Name = "ARDate", DataType = "DateTime")]
        public DateTime ARDate
        {
            get { return _ARDate; }
            set { _ARDate = value; }
        }

        [Column(Name = "InvoiceNo", DataType = "String")]
        public string InvoiceNo
        {
            get { return _InvoiceNo; }
            set { _InvoiceNo = value; }
        }

        [Column(Name = "TransactionNo", DataType = "String")]
        public string TransactionNo
        {
            get { return _TransactionNo; }
            set { _TransactionNo = value; }
        }

        [Column(Name = "TransactionDate", DataType = "DateTime")]
        public DateTime TransactionDate
        {
            get { return _TransactionDate; }
            set { _TransactionDate = value; }
        }

        [Column(Name = "TotalAR", DataType = "Decimal")]
        public decimal TotalAR
        {
            get { return _TotalAR; }
            set { _TotalAR = value; }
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

        [Column(Name = "BankCode", DataType = "String")]
        public string BankCode
        {
            get { return _BankCode; }
            set { _BankCode = value; }
        }

        [Column(Name = "BankName", DataType = "String")]
        public string BankName
        {
            get { return _BankName; }
            set { _BankName = value; }
        }

        [Column(Name = "AccountNo", DataType = "String")]
        public string AccountNo
        {
            get { return _AccountNo; }
            set { _AccountNo = value; }
        }

        /// <summary>
        /// ServiceName and PaymentType are plain strings with no allowed-value checks.
        /// </summary>
        [Column(Name = "ServiceName", DataType = "String")]
        public string ServiceName
        {
            get { return _ServiceName; }
            set { _ServiceName = value; }
        }

        [Column(Name = "PaymentType", DataType = "String")]
        public string PaymentType
        {
            get { return _PaymentType; }
            set { _PaymentType = value; }
        }

        [Column(Name = "PaymentAmount", DataType = "Decimal")]
        public decimal PaymentAmount
        {
            get { return _PaymentAmount; }
            set { _PaymentAmount = value; }
        }
        #endregion
    }
}
