/*
 * Holds one payment transaction: transaction number and date, instance code, name, HD name and
 * address lines, payment code and type, giro number and date, invoice number and date, amount,
 * descriptions, two user fields and a Cancel flag. All members are plain stored properties with
 * Column attributes under the Table name vFinanceARCompanyPayment. Nothing is computed or
 * validated.
 */
using System;
using DRAVANIX.Data.Core.Dal;


namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vFinanceARCompanyPayment")]
    public class vFinanceARCompanyPayment
    {
        private string _TransactionNo;
        [Column(Name = "TransactionNo", DataType = "String")]
        public string TransactionNo
        {
            get { return _TransactionNo; }
            set { _TransactionNo = value; }
        }

        private string _InstanceCode;
        [Column(Name = "InstanceCode", DataType = "String")]
        public string InstanceCode
        {
            get { return _InstanceCode; }
            set { _InstanceCode = value; }
        }

        private string _InstanceName;
        [Column(Name = "InstanceName", DataType = "String")]
        public string InstanceName
        {
            get { return _InstanceName; }
            set { _InstanceName = value; }
        }

        private string _InstanceNameHD;
        [Column(Name = "InstanceNameHD", DataType = "String")]
        public string InstanceNameHD
        {
            get { return _InstanceNameHD; }
            set { _InstanceNameHD = value; }
        }

        private DateTime _TransactionDate;
        [Column(Name = "TransactionDate", DataType = "DateTime")]
        public DateTime TransactionDate
        {
            get { return _TransactionDate; }
            set { _TransactionDate = value; }
        }


        private string _PaymentCode;
        [Column(Name = "PaymentCode", DataType = "String")]
        public string PaymentCode
        {
            get { return _PaymentCode; }
            set { _PaymentCode = value; }
        }

        private string _PaymentType;
        [Column(Name = "PaymentType", DataType = "String")]
        public string PaymentType
        {
            get { return _PaymentType; }
            set { _PaymentType = value; }
        }

        /// <summary>
        /// GiroNo and GiroDate are not tied to PaymentType. A row without a giro leaves GiroDate at
        /// DateTime.MinValue, since the field is not nullable.
        /// </summary>
        private string _GiroNo;
        [Column(Name = "GiroNo", DataType = "String")]
        public string GiroNo
        {
            get { return _GiroNo; }
            set { _GiroNo = value; }
        }

        private DateTime _GiroDate;
        [Column(Name = "GiroDate", DataType = "DateTime")]
        public DateTime GiroDate
        {
            get { return _GiroDate; }
            set { _GiroDate = value; }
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
        /// PaymentAmount is decimal with no sign check, and setting Cancel does not change it.
        /// </summary>
        private decimal _PaymentAmount;
        [Column(Name = "PaymentAmount", DataType = "Decimal")]
        public decimal PaymentAmount
        {
            get { return _PaymentAmount; }
            set { _PaymentAmount = value; }
        }

        private string _Descriptions;
        [Column(Name = "Descriptions", DataType = "String")]
        public string Descriptions
        {
            get { return _Descriptions; }
            set { _Descriptions = value; }
        }

        /// <summary>
        /// Updater and UserName are two separate strings; neither is filled from the other.
        /// </summary>
        private string _Updater;
        [Column(Name = "Updater", DataType = "String")]
        public string Updater
        {
            get { return _Updater; }
            set { _Updater = value; }
        }

        private string _UserName;
        [Column(Name = "UserName", DataType = "String")]
        public string UserName
        {
            get { return _UserName; }
            set { _UserName = value; }
        }

        /// <summary>
        /// Cancel reads false until set. Summing PaymentAmount over rows counts cancelled payments
        /// unless the caller filters on this flag.
        /// </summary>
        private bool _Cancel;
        [Column(Name = "Cancel", DataType = "Boolean")]
        public bool Cancel
        {
            get { return _Cancel; }
            set { _Cancel = value; }
        }

        /// <summary>
        /// The two instance address lines are separate columns and are never joined here.
        /// </summary>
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

    }
}
