/*
 * Carries one row of the vFinanceLoanPaidVerification source as a flat mapped record. Every
 * property has a Column attribute, only stores and returns its backing field, and none is derived
 * from another. Amounts, dates, three status flags and descriptive strings sit side by side, and
 * the names ending in HD and DT are separate columns. No code here enforces any relation among
 * these values, so consistency between, for example, total and TotalDT, or among the flags, rests
 * on what the source provides or a caller sets.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name="vFinanceLoanPaidVerification")]
    public class vFinanceLoanPaidVerification
    {
        #region Private Members
        /// <summary>
        /// Code, Groups and the other string fields are free text; null and empty values are
        /// accepted unchanged.
        /// </summary>
        private string _Code;
        private string _Groups;
        private string _VoucherNo;
        /// <summary>
        /// All three dates are non-nullable DateTime and read as DateTime.MinValue when never set.
        /// </summary>
        private DateTime _VoucherDate;
        private DateTime _duedate;
        private decimal _total;
        /// <summary>
        /// IsVerified, IsPaid and IsPosted are independent bools that default to false; nothing
        /// here stops IsPaid from being true while IsVerified is false.
        /// </summary>
        private bool _IsVerified;
        private bool _IsPaid;
        private string _PurchaseInfo;
        private string _PaymentNum;
        private bool _IsPosted;
        private string _SupplierCode;
        /// <summary>
        /// AmountDiscountHD and DiscountHD are two distinct decimal columns, and this class neither
        /// relates nor reconciles them.
        /// </summary>
        private decimal _AmountDiscountHD;
        private decimal _VATHD;
        private decimal _Pph23HD;
        private decimal _PphHD;
        private decimal _CostHD;
        private decimal _StampHD;
        private string _ReceiveNo;
        private string _InvoiceNo;
        private DateTime _DateDT;
        private string _supplierDT;
        private decimal _StartAmountDT;
        private decimal _DiscountDT;
        private decimal _DiscountHD;
        /// <summary>
        /// VATDT is a double although the surrounding amounts are decimal, so combining it with
        /// them needs a conversion and may lose exact base-10 values.
        /// </summary>
        private double _VATDT;
        /// <summary>
        /// pph23 has no HD or DT suffix and is a separate column from Pph23HD.
        /// </summary>
        private decimal _pph23;
        private decimal _StampDT;
        private decimal _Cost;
        private decimal _TotalDT;
        /// <summary>
        /// TotalAmountDT is a double, distinct from the decimal TotalDT and total columns.
        /// </summary>
        private double _TotalAmountDT;
        private string _Users;
        private string _Descriptions;
        /// <summary>
        /// Currency is plain text, and the amount fields carry no unit of their own, so this is the
        /// only place a currency appears in the record.
        /// </summary>
        private string _Currency;
        #endregion
        
        #region Properties
        [Column(Name="Code", DataType="String")]
        public string Code
        {
            get { return _Code; }
            set { _Code = value;  }
        }
        
        [Column(Name="Groups", DataType="String")]
        public string Groups
        {
            get { return _Groups; }
            set { _Groups = value;  }
        }
        
        [Column(Name="VoucherNo", DataType="String")]
        public string VoucherNo
        {
            get { return _VoucherNo; }
            set { _VoucherNo = value;  }
        }
        
        [Column(Name="VoucherDate", DataType="DateTime")]
        public DateTime VoucherDate
        {
            get { return _VoucherDate; }
            set { _VoucherDate = value;  }
        }
        
        /// <summary>
        /// duedate keeps its lowercase column Name exactly as written; in this class every Column
        /// Name matches its property name, including case.
        /// </summary>
        [Column(Name="duedate", DataType="DateTime")]
        public DateTime duedate
        {
            get { return _duedate; }
            set { _duedate = value;  }
        }
        
        /// <summary>
        /// total is lowercase and decimal, and it is a different column from TotalDT and
        /// TotalAmountDT.
        /// </summary>
        [Column(Name="total", DataType="Decimal")]
        public decimal total
        {
            get { return _total; }
            set { _total = value;  }
        }
        
        [Column(Name="IsVerified", DataType="Boolean")]
        public bool IsVerified
        {
            get { return _IsVerified; }
            set { _IsVerified = value;  }
        }
        
        [Column(Name="IsPaid", DataType="Boolean")]
        public bool IsPaid
        {
            get { return _IsPaid; }
            set { _IsPaid = value;  }
        }
        
        [Column(Name="PurchaseInfo", DataType="String")]
        public string PurchaseInfo
        {
            get { return _PurchaseInfo; }
            set { _PurchaseInfo = value;  }
        }
        
        [Column(Name="PaymentNum", DataType="String")]
        public string PaymentNum
        {
            get { return _PaymentNum; }
            set { _PaymentNum = value;  }
        }
        
        [Column(Name="IsPosted", DataType="Boolean")]
        public bool IsPosted
        {
            get { return _IsPosted; }
            set { _IsPosted = value;  }
        }
        
        [Column(Name="SupplierCode", DataType="String")]
        public string SupplierCode
        {
            get { return _SupplierCode; }
            set { _SupplierCode = value;  }
        }
        
        [Column(Name="AmountDiscountHD", DataType="Decimal")]
        public decimal AmountDiscountHD
        {
            get { return _AmountDiscountHD; }
            set { _AmountDiscountHD = value;  }
        }
        
        [Column(Name="VATHD", DataType="Decimal")]
        public decimal VATHD
        {
            get { return _VATHD; }
            set { _VATHD = value;  }
        }
        
        [Column(Name="Pph23HD", DataType="Decimal")]
        public decimal Pph23HD
        {
            get { return _Pph23HD; }
            set { _Pph23HD = value;  }
        }
        
        [Column(Name="PphHD", DataType="Decimal")]
        public decimal PphHD
        {
            get { return _PphHD; }
            set { _PphHD = value;  }
        }
        
        [Column(Name="CostHD", DataType="Decimal")]
        public decimal CostHD
        {
            get { return _CostHD; }
            set { _CostHD = value;  }
        }
        
        [Column(Name="StampHD", DataType="Decimal")]
        public decimal StampHD
        {
            get { return _StampHD; }
            set { _StampHD = value;  }
        }
        
        [Column(Name="ReceiveNo", DataType="String")]
        public string ReceiveNo
        {
            get { return _ReceiveNo; }
            set { _ReceiveNo = value;  }
        }
        
        [Column(Name="InvoiceNo", DataType="String")]
        public string InvoiceNo
        {
            get { return _InvoiceNo; }
            set { _InvoiceNo = value;  }
        }
        
        [Column(Name="DateDT", DataType="DateTime")]
        public DateTime DateDT
        {
            get { return _DateDT; }
            set { _DateDT = value;  }
        }
        
        [Column(Name="supplierDT", DataType="String")]
        public string supplierDT
        {
            get { return _supplierDT; }
            set { _supplierDT = value;  }
        }
        
        [Column(Name="StartAmountDT", DataType="Decimal")]
        public decimal StartAmountDT
        {
            get { return _StartAmountDT; }
            set { _StartAmountDT = value;  }
        }
        
        [Column(Name="DiscountDT", DataType="Decimal")]
        public decimal DiscountDT
        {
            get { return _DiscountDT; }
            set { _DiscountDT = value;  }
        }
        
        [Column(Name="DiscountHD", DataType="Decimal")]
        public decimal DiscountHD
        {
            get { return _DiscountHD; }
            set { _DiscountHD = value;  }
        }
        
        /// <summary>
        /// Mapped with DataType Double to match the double field, unlike the Decimal DataType on
        /// its neighbours.
        /// </summary>
        [Column(Name="VATDT", DataType="Double")]
        public double VATDT
        {
            get { return _VATDT; }
            set { _VATDT = value;  }
        }
        
        [Column(Name="pph23", DataType="Decimal")]
        public decimal pph23
        {
            get { return _pph23; }
            set { _pph23 = value;  }
        }
        
        [Column(Name="StampDT", DataType="Decimal")]
        public decimal StampDT
        {
            get { return _StampDT; }
            set { _StampDT = value;  }
        }
        
        [Column(Name="Cost", DataType="Decimal")]
        public decimal Cost
        {
            get { return _Cost; }
            set { _Cost = value;  }
        }
        
        [Column(Name="TotalDT", DataType="Decimal")]
        public decimal TotalDT
        {
            get { return _TotalDT; }
            set { _TotalDT = value;  }
        }
        
        /// <summary>
        /// Also mapped with DataType Double, so values read through it carry double precision
        /// rather than decimal precision.
        /// </summary>
        [Column(Name="TotalAmountDT", DataType="Double")]
        public double TotalAmountDT
        {
            get { return _TotalAmountDT; }
            set { _TotalAmountDT = value;  }
        }
        
        [Column(Name="Users", DataType="String")]
        public string Users
        {
            get { return _Users; }
            set { _Users = value;  }
        }
        
        [Column(Name="Descriptions", DataType="String")]
        public string Descriptions
        {
            get { return _Descriptions; }
            set { _Descriptions = value;  }
        }
        
        [Column(Name="Currency", DataType="String")]
        public string Currency
        {
            get { return _Currency; }
            set { _Currency = value;  }
        }
        
        #endregion
    }
}
