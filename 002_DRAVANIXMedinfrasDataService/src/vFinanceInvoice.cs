/*
 * Holds one row read from the vFinanceInvoice source as a mapped record: the Table attribute names
 * the source, and each Column attribute pairs a property with a column name and a DataType string.
 * Every mapped property only stores and returns its backing field, with no validation, so whatever
 * a caller or the data layer assigns is kept as given. Four read-only properties without Column
 * attributes derive totals from the stored values each time they are read. TotalBPB chooses
 * between Total and the credit-note pair by the ReceiveNo prefix, and Subtotal builds on
 * TotalDiscount. Because these read other properties, they reflect the latest values set and give
 * meaningful results only after those values are filled.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Serializable lets the runtime's formatters copy the private fields; every field type here is
    /// a string, DateTime, decimal, double or bool, all of which are serializable.
    /// </summary>
    [Serializable]
    [Table(Name="vFinanceInvoice")]
    public class vFinanceInvoice
    {
        #region Private Members
        /// <summary>
        /// Each backing field serves exactly one property below. Until assigned, fields keep the C#
        /// defaults: null strings, zero amounts, false flags and DateTime.MinValue dates, so an
        /// unset date cannot be told apart from a stored minimum date.
        /// </summary>
        private string _VoucherNo;
        private DateTime _VoucherDate;
        private string _SupplierCode;
        private string _SupplierName;
        private string _ReceiveNo;
        private DateTime _ReceiveDate;
        private string _InvoiceNo;
        /// <summary>
        /// Money values use decimal, which keeps exact base-10 amounts. The quantity, factor,
        /// discount-piece and totalproses fields use double instead, so mixing the two needs an
        /// explicit conversion, as Subtotal does.
        /// </summary>
        private decimal _Summ;
        private decimal _DiscountDetail;
        private decimal _DiscountHeader;
        private decimal _VAT;
        private decimal _CreditNote;
        private decimal _StampHeader;
        private decimal _StampDetail;
        private decimal _Total;
        private decimal _CreditNoteVAT;
        private DateTime _DueDate;
        private string _UserName;
        private decimal _CostHeader;
        private decimal _CostDetail;
        private decimal _DownPaymentDetail;
        private decimal _DownPaymentHeader;
        private decimal _Instalment;
        private string _InvoiceNoHeader;
        private string _Notes;
        private decimal _VATHeader;
        /// <summary>
        /// totalproses is a double, mapped with DataType Double; nothing in this class reads it.
        /// </summary>
        private double _totalproses;
        private string _ItemCode;
        private string _ItemName1;
        private string _ItemName2;
        /// <summary>
        /// ReceiveQty is a double, but Subtotal multiplies it by the decimal Price, so it passes
        /// through Convert.ToDecimal there; a NaN or infinite value would make that conversion
        /// throw OverflowException.
        /// </summary>
        private double _ReceiveQty;
        private double _Factor;
        private decimal _Price;
        private decimal _Price2;
        /// <summary>
        /// DiscountPiece and DiscountPiece2 are doubles that no derived property uses;
        /// TotalDiscount adds only the decimal Discount1 and Discount2.
        /// </summary>
        private double _DiscountPiece;
        private decimal _Discount1;
        private double _DiscountPiece2;
        private decimal _Discount2;
        private string _Unit;
        /// <summary>
        /// nilaipph23 is held as a string with DataType String, unlike the decimal pph23, so any
        /// arithmetic on it needs parsing first.
        /// </summary>
        private string _nilaipph23;
        private string _AppID;
        /// <summary>
        /// fpph23 and Consignment are plain flags; no code in this class changes an amount based on
        /// them.
        /// </summary>
        private bool _fpph23;
        private decimal _cn;
        private decimal _pph23;
        private bool _Consignment;
        #endregion
        
        #region Properties
        /// <summary>
        /// Every Column here uses the property's own name as Name and a DataType string matching
        /// the C# type; keep both in step with the source column and the field type when changing a
        /// property.
        /// </summary>
        [Column(Name="VoucherNo", DataType="String")]
        public string VoucherNo
        {
            get { return _VoucherNo; }
            set { _VoucherNo = value;  }
        }
        
        /// <summary>
        /// VoucherDate, ReceiveDate and DueDate are non-nullable DateTime, so they cannot hold null
        /// and read as DateTime.MinValue when unset.
        /// </summary>
        [Column(Name="VoucherDate", DataType="DateTime")]
        public DateTime VoucherDate
        {
            get { return _VoucherDate; }
            set { _VoucherDate = value;  }
        }
        
        [Column(Name="SupplierCode", DataType="String")]
        public string SupplierCode
        {
            get { return _SupplierCode; }
            set { _SupplierCode = value;  }
        }
        
        [Column(Name="SupplierName", DataType="String")]
        public string SupplierName
        {
            get { return _SupplierName; }
            set { _SupplierName = value;  }
        }
        
        /// <summary>
        /// ReceiveNo also drives TotalBPB, where its leading characters choose which amounts that
        /// total returns.
        /// </summary>
        [Column(Name="ReceiveNo", DataType="String")]
        public string ReceiveNo
        {
            get { return _ReceiveNo; }
            set { _ReceiveNo = value;  }
        }
        
        [Column(Name="ReceiveDate", DataType="DateTime")]
        public DateTime ReceiveDate
        {
            get { return _ReceiveDate; }
            set { _ReceiveDate = value;  }
        }
        
        [Column(Name="InvoiceNo", DataType="String")]
        public string InvoiceNo
        {
            get { return _InvoiceNo; }
            set { _InvoiceNo = value;  }
        }
        
        [Column(Name="Summ", DataType="Decimal")]
        public decimal Summ
        {
            get { return _Summ; }
            set { _Summ = value;  }
        }
        
        /// <summary>
        /// DiscountDetail and DiscountHeader are summed by DiscountHDT, not by TotalDiscount.
        /// </summary>
        [Column(Name="DiscountDetail", DataType="Decimal")]
        public decimal DiscountDetail
        {
            get { return _DiscountDetail; }
            set { _DiscountDetail = value;  }
        }
        
        [Column(Name="DiscountHeader", DataType="Decimal")]
        public decimal DiscountHeader
        {
            get { return _DiscountHeader; }
            set { _DiscountHeader = value;  }
        }
        
        [Column(Name="VAT", DataType="Decimal")]
        public decimal VAT
        {
            get { return _VAT; }
            set { _VAT = value;  }
        }
        
        /// <summary>
        /// CreditNote, together with CreditNoteVAT, is what TotalBPB returns for any ReceiveNo not
        /// starting with TR.
        /// </summary>
        [Column(Name="CreditNote", DataType="Decimal")]
        public decimal CreditNote
        {
            get { return _CreditNote; }
            set { _CreditNote = value;  }
        }
        
        [Column(Name="StampHeader", DataType="Decimal")]
        public decimal StampHeader
        {
            get { return _StampHeader; }
            set { _StampHeader = value;  }
        }
        
        [Column(Name="StampDetail", DataType="Decimal")]
        public decimal StampDetail
        {
            get { return _StampDetail; }
            set { _StampDetail = value;  }
        }
        
        /// <summary>
        /// TotalBPB returns Total directly when ReceiveNo starts with TR.
        /// </summary>
        [Column(Name="Total", DataType="Decimal")]
        public decimal Total
        {
            get { return _Total; }
            set { _Total = value;  }
        }
        
        [Column(Name="CreditNoteVAT", DataType="Decimal")]
        public decimal CreditNoteVAT
        {
            get { return _CreditNoteVAT; }
            set { _CreditNoteVAT = value;  }
        }
        
        [Column(Name="DueDate", DataType="DateTime")]
        public DateTime DueDate
        {
            get { return _DueDate; }
            set { _DueDate = value;  }
        }
        
        [Column(Name="UserName", DataType="String")]
        public string UserName
        {
            get { return _UserName; }
            set { _UserName = value;  }
        }
        
        [Column(Name="CostHeader", DataType="Decimal")]
        public decimal CostHeader
        {
            get { return _CostHeader; }
            set { _CostHeader = value;  }
        }
        
        [Column(Name="CostDetail", DataType="Decimal")]
        public decimal CostDetail
        {
            get { return _CostDetail; }
            set { _CostDetail = value;  }
        }
        
        [Column(Name="DownPaymentDetail", DataType="Decimal")]
        public decimal DownPaymentDetail
        {
            get { return _DownPaymentDetail; }
            set { _DownPaymentDetail = value;  }
        }
        
        [Column(Name="DownPaymentHeader", DataType="Decimal")]
        public decimal DownPaymentHeader
        {
            get { return _DownPaymentHeader; }
            set { _DownPaymentHeader = value;  }
        }
        
        [Column(Name="Instalment", DataType="Decimal")]
        public decimal Instalment
        {
            get { return _Instalment; }
            set { _Instalment = value;  }
        }
        
        [Column(Name="InvoiceNoHeader", DataType="String")]
        public string InvoiceNoHeader
        {
            get { return _InvoiceNoHeader; }
            set { _InvoiceNoHeader = value;  }
        }
        
        [Column(Name="Notes", DataType="String")]
        public string Notes
        {
            get { return _Notes; }
            set { _Notes = value;  }
        }
        
        [Column(Name="VATHeader", DataType="Decimal")]
        public decimal VATHeader
        {
            get { return _VATHeader; }
            set { _VATHeader = value;  }
        }
        
        [Column(Name="totalproses", DataType="Double")]
        public double totalproses
        {
            get { return _totalproses; }
            set { _totalproses = value;  }
        }
        
        [Column(Name="ItemCode", DataType="String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value;  }
        }
        
        [Column(Name="ItemName1", DataType="String")]
        public string ItemName1
        {
            get { return _ItemName1; }
            set { _ItemName1 = value;  }
        }
        
        [Column(Name="ItemName2", DataType="String")]
        public string ItemName2
        {
            get { return _ItemName2; }
            set { _ItemName2 = value;  }
        }
        
        [Column(Name="ReceiveQty", DataType="Double")]
        public double ReceiveQty
        {
            get { return _ReceiveQty; }
            set { _ReceiveQty = value;  }
        }
        
        [Column(Name="Factor", DataType="Double")]
        public double Factor
        {
            get { return _Factor; }
            set { _Factor = value;  }
        }
        
        /// <summary>
        /// Price feeds Subtotal; Price2 and Factor are stored but not used by any derived property.
        /// </summary>
        [Column(Name="Price", DataType="Decimal")]
        public decimal Price
        {
            get { return _Price; }
            set { _Price = value;  }
        }
        
        [Column(Name="Price2", DataType="Decimal")]
        public decimal Price2
        {
            get { return _Price2; }
            set { _Price2 = value;  }
        }
        
        [Column(Name="DiscountPiece", DataType="Double")]
        public double DiscountPiece
        {
            get { return _DiscountPiece; }
            set { _DiscountPiece = value;  }
        }
        
        /// <summary>
        /// Discount1 and Discount2 are the two amounts TotalDiscount adds, and through it they
        /// reduce Subtotal.
        /// </summary>
        [Column(Name="Discount1", DataType="Decimal")]
        public decimal Discount1
        {
            get { return _Discount1; }
            set { _Discount1 = value;  }
        }
        
        [Column(Name="DiscountPiece2", DataType="Double")]
        public double DiscountPiece2
        {
            get { return _DiscountPiece2; }
            set { _DiscountPiece2 = value;  }
        }
        
        [Column(Name="Discount2", DataType="Decimal")]
        public decimal Discount2
        {
            get { return _Discount2; }
            set { _Discount2 = value;  }
        }
        
        [Column(Name="Unit", DataType="String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value;  }
        }
        
        [Column(Name="nilaipph23", DataType="String")]
        public string nilaipph23
        {
            get { return _nilaipph23; }
            set { _nilaipph23 = value;  }
        }
        
        [Column(Name="AppID", DataType="String")]
        public string AppID
        {
            get { return _AppID; }
            set { _AppID = value;  }
        }
        
        [Column(Name="fpph23", DataType="Boolean")]
        public bool fpph23
        {
            get { return _fpph23; }
            set { _fpph23 = value;  }
        }
        
        [Column(Name="cn", DataType="Decimal")]
        public decimal cn
        {
            get { return _cn; }
            set { _cn = value;  }
        }
        
        [Column(Name="pph23", DataType="Decimal")]
        public decimal pph23
        {
            get { return _pph23; }
            set { _pph23 = value;  }
        }
        
        [Column(Name="Consignment", DataType="Boolean")]
        public bool Consignment
        {
            get { return _Consignment; }
            set { _Consignment = value;  }
        }
        
        /// <summary>
        /// This property is computed and unmapped: it has no Column attribute and no setter, and it
        /// is recalculated from the current fields on every read.
        /// </summary>
        public decimal TotalBPB
        {
            get
            {
                // The prefix test is ordinal and case-sensitive, so TR001 takes this branch while
                // tr001 does not. A null ReceiveNo is checked first and falls to the else branch
                // instead of throwing. Example: ReceiveNo TR001 with Total 500 returns 500.
                if (ReceiveNo != null && ReceiveNo.StartsWith("TR", StringComparison.Ordinal))
                {
                    return this.Total;
                }
                else
                {
                    // Any other ReceiveNo, including null or empty, returns the sum of the two
                    // credit-note amounts; for example, CreditNote 100 plus CreditNoteVAT 10 gives
                    // 110, and Total is ignored.
                    return this.CreditNote + this.CreditNoteVAT;
                }
            }
        }

        public decimal TotalDiscount
        {
            get
            {
                // Adds the two decimal discount amounts; the DiscountPiece doubles are not part of
                // this sum.
                return this.Discount1 + this.Discount2;
            }
        }

        public decimal Subtotal
        {
            get
            {
                // Computes quantity times Price minus TotalDiscount, all in decimal. ReceiveQty 3,
                // Price 10000, Discount1 500 and Discount2 250 give 30000 - 750 = 29250.
                // DiscountHeader and DiscountDetail do not enter, and the result goes negative if
                // the discounts exceed the gross.
                return Convert.ToDecimal(this.ReceiveQty) * this.Price - this.TotalDiscount;
            }
        }

        public decimal DiscountHDT
        {
            get
            {
                // Sums DiscountHeader and DiscountDetail, separately from TotalDiscount; for
                // example, 200 and 50 give 250.
                return this.DiscountHeader + this.DiscountDetail;
            }
        }

        #endregion
    }
}
