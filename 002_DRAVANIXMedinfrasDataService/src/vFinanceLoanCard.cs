/*
 * Carries one row of the vFinanceLoanCard source: mapped string, date and decimal properties that
 * only store and return their fields, plus one unmapped computed Total. Total converts Payment and
 * AP to double and subtracts them on each read, so it follows whatever values are currently set.
 * The other amounts, namely CreditNote, UangMuka, Ongkos, Meterai, diskon, ppn, pph23 and pph, are
 * stored but do not enter it.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name="vFinanceLoanCard")]
    public class vFinanceLoanCard
    {
        #region Private Members
        private string _status;
        private string _novoucher;
        /// <summary>
        /// The two dates are non-nullable DateTime and read as DateTime.MinValue when unset.
        /// </summary>
        private DateTime _tglvoucher;
        private string _kdsupplier;
        private string _namaSupplier;
        private DateTime _duedate;
        /// <summary>
        /// Every stored amount field here is decimal; only the computed Total is double.
        /// </summary>
        private decimal _AP;
        private decimal _CreditNote;
        private decimal _UangMuka;
        private decimal _Ongkos;
        private decimal _Meterai;
        /// <summary>
        /// Payment and AP are the only two inputs to Total.
        /// </summary>
        private decimal _Payment;
        private decimal _diskon;
        private decimal _ppn;
        private decimal _pph23;
        private decimal _pph;
        #endregion
        
        #region Properties
        [Column(Name="status", DataType="String")]
        public string status
        {
            get { return _status; }
            set { _status = value;  }
        }
        
        [Column(Name="novoucher", DataType="String")]
        public string novoucher
        {
            get { return _novoucher; }
            set { _novoucher = value;  }
        }
        
        [Column(Name="tglvoucher", DataType="DateTime")]
        public DateTime tglvoucher
        {
            get { return _tglvoucher; }
            set { _tglvoucher = value;  }
        }
        
        [Column(Name="kdsupplier", DataType="String")]
        public string kdsupplier
        {
            get { return _kdsupplier; }
            set { _kdsupplier = value;  }
        }
        
        [Column(Name="namaSupplier", DataType="String")]
        public string namaSupplier
        {
            get { return _namaSupplier; }
            set { _namaSupplier = value;  }
        }
        
        [Column(Name="duedate", DataType="DateTime")]
        public DateTime duedate
        {
            get { return _duedate; }
            set { _duedate = value;  }
        }
        
        [Column(Name="AP", DataType="Decimal")]
        public decimal AP
        {
            get { return _AP; }
            set { _AP = value;  }
        }
        
        [Column(Name="CreditNote", DataType="Decimal")]
        public decimal CreditNote
        {
            get { return _CreditNote; }
            set { _CreditNote = value;  }
        }
        
        [Column(Name="UangMuka", DataType="Decimal")]
        public decimal UangMuka
        {
            get { return _UangMuka; }
            set { _UangMuka = value;  }
        }
        
        [Column(Name="Ongkos", DataType="Decimal")]
        public decimal Ongkos
        {
            get { return _Ongkos; }
            set { _Ongkos = value;  }
        }
        
        [Column(Name="Meterai", DataType="Decimal")]
        public decimal Meterai
        {
            get { return _Meterai; }
            set { _Meterai = value;  }
        }
        
        [Column(Name="Payment", DataType="Decimal")]
        public decimal Payment
        {
            get { return _Payment; }
            set { _Payment = value;  }
        }
        
        [Column(Name="diskon", DataType="Decimal")]
        public decimal diskon
        {
            get { return _diskon; }
            set { _diskon = value;  }
        }
        
        [Column(Name="ppn", DataType="Decimal")]
        public decimal ppn
        {
            get { return _ppn; }
            set { _ppn = value;  }
        }
        
        [Column(Name="pph23", DataType="Decimal")]
        public decimal pph23
        {
            get { return _pph23; }
            set { _pph23 = value;  }
        }
        
        [Column(Name="pph", DataType="Decimal")]
        public decimal pph
        {
            get { return _pph; }
            set { _pph = value;  }
        }
        
        /// <summary>
        /// Total has no Column attribute and no setter, so it is not mapped and is recalculated
        /// each time it is read.
        /// </summary>
        public double Total
        {
            get
            {
                // Subtracts AP from Payment after converting each to double: Payment 750000 and AP
                // 1000000 give -250000, so the result is negative whenever Payment is below AP.
                // The double conversion can drop digits beyond about 15 significant figures.
                return Convert.ToDouble(Payment) - Convert.ToDouble(AP);
            }
        }
        #endregion


    }
}
