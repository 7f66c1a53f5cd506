/*
 * Carries one row of the vFinanceLoanAging source as a mapped record whose properties only store
 * and return their fields, with no derived values. Amounts arrive as stored: Total is a double
 * while payment and Debt are decimals, and nothing here recomputes Debt from the other two.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name="vFinanceLoanAging")]
    public class vFinanceLoanAging
    {
        #region Private Members
        /// <summary>
        /// The status and identifying fields are plain strings with no validation, so null and
        /// empty values are kept unchanged.
        /// </summary>
        private string _status;
        private string _novoucher;
        private string _kdsupplier;
        private string _namaSupplier;
        private DateTime _tglvoucher;
        /// <summary>
        /// tglvoucher and duedate are non-nullable DateTime and read as DateTime.MinValue when
        /// never set.
        /// </summary>
        private DateTime _duedate;
        /// <summary>
        /// Total is the only double amount in this class, so comparing or subtracting it against
        /// payment or Debt needs a conversion, and a double may not hold the exact base-10 value.
        /// </summary>
        private double _Total;
        private decimal _payment;
        private decimal _Debt;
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
        
        [Column(Name="tglvoucher", DataType="DateTime")]
        public DateTime tglvoucher
        {
            get { return _tglvoucher; }
            set { _tglvoucher = value;  }
        }
        
        [Column(Name="duedate", DataType="DateTime")]
        public DateTime duedate
        {
            get { return _duedate; }
            set { _duedate = value;  }
        }
        
        [Column(Name="Total", DataType="Double")]
        public double Total
        {
            get { return _Total; }
            set { _Total = value;  }
        }
        
        [Column(Name="payment", DataType="Decimal")]
        public decimal payment
        {
            get { return _payment; }
            set { _payment = value;  }
        }
        
        [Column(Name="Debt", DataType="Decimal")]
        public decimal Debt
        {
            get { return _Debt; }
            set { _Debt = value;  }
        }
        
        #endregion
    }
}
