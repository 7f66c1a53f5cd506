/*
 * Holds one invoice row with its invoice number and date, instance code and name, due date, an
 * integer tempoInvoice, and Debt, Payment and Amount values. Every member is a stored field behind
 * a plain property with a Column attribute, the Table attribute names vFinanceARAge, and nothing
 * is computed.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vFinanceARAge")]
    public class vFinanceARAge
    {
        private DateTime _InvoiceDate;
        [Column(Name = "InvoiceDate", DataType = "DateTime")]
        public DateTime InvoiceDate
        {
            get { return _InvoiceDate; }
            set { _InvoiceDate = value; }
        }

        private string _InvoiceNo;
        [Column(Name = "InvoiceNo", DataType = "String")]
        public string InvoiceNo
        {
            get { return _InvoiceNo; }
            set { _InvoiceNo = value; }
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

        /// <summary>
        /// DueDate is stored, not derived from InvoiceDate and tempoInvoice, so the class does not
        /// keep them consistent; an unset DueDate reads as DateTime.MinValue.
        /// </summary>
        private DateTime _DueDate;
        [Column(Name = "DueDate", DataType = "DateTime")]
        public DateTime DueDate
        {
            get { return _DueDate; }
            set { _DueDate = value; }
        }

        private int _tempoInvoice;
        [Column(Name = "tempoInvoice", DataType = "Int32")]
        public int tempoInvoice
        {
            get { return _tempoInvoice; }
            set { _tempoInvoice = value; }
        }

        private decimal _Debt;
        [Column(Name = "Debt", DataType = "Decimal")]
        public decimal Debt
        {
            get { return _Debt; }
            set { _Debt = value; }
        }

        private decimal _Payment;
        [Column(Name = "Payment", DataType = "Decimal")]
        public decimal Payment
        {
            get { return _Payment; }
            set { _Payment = value; }
        }
        /// <summary>
        /// Amount is a third stored value. Unlike Total in vFinanceARCard, it is not computed from
        /// Debt and Payment here, so whatever fills the row must supply it.
        /// </summary>
        private decimal _Amount;
        [Column(Name = "Amount", DataType = "Decimal")]
        public decimal Amount
        {
            get { return _Amount; }
            set { _Amount = value; }
        }
    }
}
