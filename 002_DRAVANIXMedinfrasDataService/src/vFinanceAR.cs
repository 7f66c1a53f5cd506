/*
 * Holds one receivable record: AR number and date, admission source, registration, patient name,
 * amount and discount, invoice number, dates and term, debtor contact details, write-off data, a
 * payment status flag, bank details, and invoice delivery and receipt dates. Each value sits in a
 * private field behind a plain get/set property. Each property's Column attribute gives a column
 * name and a type name, and the Table attribute on the class names vFinanceAR. The class never
 * reads these attributes itself, no setter checks or converts its value, and ARTotalAmount is the
 * one member computed from others.
 */
using DRAVANIX.Data.Core.Dal;
using System;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Serializable lets standard .NET serialization copy every private field; adding a field whose
    /// type is not serializable would make serializing an instance throw.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceAR")]
    public class vFinanceAR
    {
        /// <summary>
        /// Each field starts at its type default on a new instance: strings are null, decimals and
        /// ints 0, and flags false. Every DateTime field starts at DateTime.MinValue because none
        /// is nullable, so a reader cannot tell an unset date from MinValue.
        /// </summary>
        private string _ARNo;
        [Column(Name = "ARNo", DataType = "String")]
        public string ARNo
        {
            get { return _ARNo; }
            set { _ARNo = value; }
        }

        private string _AdmissionSourceCode;
        [Column(Name = "AdmissionSourceCode", DataType = "String")]
        public string AdmissionSourceCode
        {
            get { return _AdmissionSourceCode; }
            set { _AdmissionSourceCode = value; }
        }
        
        /// <summary>
        /// ARDate and ARDateText are stored apart. Setting one never updates the other, so code
        /// that fills them by hand must set both or they can disagree.
        /// </summary>
        private DateTime _ARDate;
        [Column(Name = "ARDate", DataType = "DateTime")]
        public DateTime ARDate
        {
            get { return _ARDate; }
            set { _ARDate = value; }
        }

        private string _ARDateText;
        [Column(Name = "ARDateText", DataType = "String")]
        public string ARDateText
        {
            get { return _ARDateText; }
            set { _ARDateText = value; }
        }
        
        private string _RegistrationNo;
        [Column(Name = "RegistrationNo", DataType = "String")]
        public string RegistrationNo
        {
            get { return _RegistrationNo; }
            set { _RegistrationNo = value; }
        }

        private DateTime _RegistrationDate;
        [Column(Name = "RegistrationDate", DataType = "DateTime")]
        public DateTime RegistrationDate
        {
            get { return _RegistrationDate; }
            set { _RegistrationDate = value; }
        }

        private string _PatientName;
        [Column(Name = "PatientName", DataType = "String")]
        public string PatientName
        {
            get { return _PatientName; }
            set { _PatientName = value; }
        }

        /// <summary>
        /// ARAmount and ARDiscount are the inputs of ARTotalAmount; neither setter rejects a
        /// negative value or a discount larger than the amount.
        /// </summary>
        private decimal _ARAmount;
        [Column(Name = "ARAmount", DataType = "Decimal")]
        public decimal ARAmount
        {
            get { return _ARAmount; }
            set { _ARAmount = value; }
        }

        private decimal _ARDiscount;
        [Column(Name = "ARDiscount", DataType = "Decimal")]
        public decimal ARDiscount
        {
            get { return _ARDiscount; }
            set { _ARDiscount = value; }
        }

        private string _ARInvoiceNo;
        [Column(Name = "ARInvoiceNo", DataType = "String")]
        public string ARInvoiceNo
        {
            get { return _ARInvoiceNo; }
            set { _ARInvoiceNo = value; }
        }

        private DateTime _ARInvoiceDate;
        [Column(Name = "ARInvoiceDate", DataType = "DateTime")]
        public DateTime ARInvoiceDate
        {
            get { return _ARInvoiceDate; }
            set { _ARInvoiceDate = value; }
        }

        /// <summary>
        /// The Column attribute repeats the property's spelling exactly; renaming the property
        /// alone would make it differ from the column name given here.
        /// </summary>
        private string _ARInvooiceDateText;
        [Column(Name = "ARInvooiceDateText", DataType = "String")]
        public string ARInvooiceDateText
        {
            get { return _ARInvooiceDateText; }
            set { _ARInvooiceDateText = value; }
        }

        /// <summary>
        /// ARInvoiceTerm is stored as an int and ARInvoiceDueDate separately; the class never
        /// derives the due date from ARInvoiceDate and the term, so the three can disagree.
        /// </summary>
        private int _ARInvoiceTerm;
        [Column(Name = "ARInvoiceTerm", DataType = "Int32")]
        public int ARInvoiceTerm
        {
            get { return _ARInvoiceTerm; }
            set { _ARInvoiceTerm = value; }
        }

        private DateTime _ARInvoiceDueDate;
        [Column(Name = "ARInvoiceDueDate", DataType = "DateTime")]
        public DateTime ARInvoiceDueDate
        {
            get { return _ARInvoiceDueDate; }
            set { _ARInvoiceDueDate = value; }
        }

        private string _DebtorCode;
        [Column(Name = "DebtorCode", DataType = "String")]
        public string DebtorCode
        {
            get { return _DebtorCode; }
            set { _DebtorCode = value; }
        }

        private string _DebtorName;
        [Column(Name = "DebtorName", DataType = "String")]
        public string DebtorName
        {
            get { return _DebtorName; }
            set { _DebtorName = value; }
        }

        private string _DebtorAddressLine1;
        [Column(Name = "DebtorAddressLine1", DataType = "String")]
        public string DebtorAddressLine1
        {
            get { return _DebtorAddressLine1; }
            set { _DebtorAddressLine1 = value; }
        }

        private string _DebtorAddressLine2;
        [Column(Name = "DebtorAddressLine2", DataType = "String")]
        public string DebtorAddressLine2
        {
            get { return _DebtorAddressLine2; }
            set { _DebtorAddressLine2 = value; }
        }

        private string _DebtorPhoneNo;
        [Column(Name = "DebtorPhoneNo", DataType = "String")]
        public string DebtorPhoneNo
        {
            get { return _DebtorPhoneNo; }
            set { _DebtorPhoneNo = value; }
        }

        /// <summary>
        /// IsWroteOff, WroteOffAmount and WroteOffDate are independent. The flag may be false while
        /// an amount or date is set, and nothing sets or clears them together.
        /// </summary>
        private bool _IsWroteOff;
        [Column(Name = "IsWroteOff", DataType = "Boolean")]
        public bool IsWroteOff
        {
            get { return _IsWroteOff; }
            set { _IsWroteOff = value; }
        }

        private decimal _WroteOffAmount;
        [Column(Name = "WroteOffAmount", DataType = "Decimal")]
        public decimal WroteOffAmount
        {
            get { return _WroteOffAmount; }
            set { _WroteOffAmount = value; }
        }

        private DateTime _WroteOffDate;
        [Column(Name = "WroteOffDate", DataType = "DateTime")]
        public DateTime WroteOffDate
        {
            get { return _WroteOffDate; }
            set { _WroteOffDate = value; }
        }

        /// <summary>
        /// ARPaymentStatus is a bool, so it holds only two states and reads false until set.
        /// </summary>
        private bool _ARPaymentStatus;
        [Column(Name = "ARPaymentStatus", DataType = "Boolean")]
        public bool ARPaymentStatus
        {
            get { return _ARPaymentStatus; }
            set { _ARPaymentStatus = value; }
        }

        private string _BankName;
        [Column(Name = "BankName", DataType = "String")]
        public string BankName
        {
            get { return _BankName; }
            set { _BankName = value; }
        }

        private string _BankAccountNo;
        [Column(Name = "BankAccountNo", DataType = "String")]
        public string BankAccountNo
        {
            get { return _BankAccountNo; }
            set { _BankAccountNo = value; }
        }

        private string _BankAccountName;
        [Column(Name = "BankAccountName", DataType = "String")]
        public string BankAccountName
        {
            get { return _BankAccountName; }
            set { _BankAccountName = value; }
        }

        private string _BankAccountBranch;
        [Column(Name = "BankAccountBranch", DataType = "String")]
        public string BankAccountBranch
        {
            get { return _BankAccountBranch; }
            set { _BankAccountBranch = value; }
        }

        /// <summary>
        /// As with ARDate, each delivery and receipt date has its own text field that is never
        /// filled from the DateTime value here.
        /// </summary>
        private DateTime _ARInvoiceDeliveryDate;
        [Column(Name = "ARInvoiceDeliveryDate", DataType = "DateTime")]
        public DateTime ARInvoiceDeliveryDate
        {
            get { return _ARInvoiceDeliveryDate; }
            set { _ARInvoiceDeliveryDate = value; }
        }

        private string _ARInvoiceDeliveryDateText;
        [Column(Name = "ARInvoiceDeliveryDateText", DataType = "String")]
        public string ARInvoiceDeliveryDateText
        {
            get { return _ARInvoiceDeliveryDateText; }
            set { _ARInvoiceDeliveryDateText = value; }
        }

        private DateTime _ARInvoiceReceiveDate;
        [Column(Name = "ARInvoiceReceiveDate", DataType = "DateTime")]
        public DateTime ARInvoiceReceiveDate
        {
            get { return _ARInvoiceReceiveDate; }
            set { _ARInvoiceReceiveDate = value; }
        }

        private string _ARInvoiceReceiveDateText;
        [Column(Name = "ARInvoiceReceiveDateText", DataType = "String")]
        public string ARInvoiceReceiveDateText
        {
            get { return _ARInvoiceReceiveDateText; }
            set { _ARInvoiceReceiveDateText = value; }
        }

        /// <summary>
        /// Computed on every read as ARAmount minus ARDiscount; for example, 1,000,000 minus 50,000
        /// gives 950,000. A discount above the amount yields a negative total, since nothing clamps
        /// it. It has no setter and no Column attribute, so it cannot be assigned and carries no
        /// column name.
        /// </summary>
        public decimal ARTotalAmount
        {
            get { return this.ARAmount - this.ARDiscount; }
        }
    }
}
