/*
 * Holds one invoice row with AR and due dates, instance, invoice number, Payment and totpiutang.
 * Total is the only derived member.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vFinanceARCard")]
    public class vFinanceARCard
    {
        private DateTime _ARDate;
        [Column(Name = "ARDate", DataType = "DateTime")]
        public DateTime ARDate
        {
            get { return _ARDate; }
            set { _ARDate = value; }
        }

        private DateTime _ARDueDate;
        [Column(Name = "ARDueDate", DataType = "DateTime")]
        public DateTime ARDueDate
        {
            get { return _ARDueDate; }
            set { _ARDueDate = value; }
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

        private string _InvoiceNo;
        [Column(Name = "InvoiceNo", DataType = "String")]
        public string InvoiceNo
        {
            get { return _InvoiceNo; }
            set { _InvoiceNo = value; }
        }

        private decimal _Payment;
        [Column(Name = "Payment", DataType = "Decimal")]
        public decimal Payment
        {
            get { return _Payment; }
            set { _Payment = value; }
        }

        /// <summary>
        /// totpiutang is the amount that Payment is subtracted from in Total.
        /// </summary>
        private decimal _totpiutang;
        [Column(Name = "totpiutang", DataType = "Decimal")]
        public decimal totpiutang
        {
            get { return _totpiutang; }
            set { _totpiutang = value; }
        }

        /// <summary>
        /// Recomputed on each read as totpiutang minus Payment; for example, 750,000 minus 250,000
        /// gives 500,000. A payment above totpiutang gives a negative result. Total has no setter
        /// and no Column attribute.
        /// </summary>
        public decimal Total
        {
            get
            {
                return totpiutang - Payment;
            }
        }

    }
}
