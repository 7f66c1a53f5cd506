/*
 * Carries one record of sixteen values to and from a data layer: each value lives in a private
 * field behind a get/set property that stores and returns it unchanged, with no validation, no
 * derived value and no state shared between instances. Every property carries a ColumnAttribute
 * whose Name repeats the property name and whose DataType spells the CLR type as text, so columns
 * can be matched to properties by that tag. Properties can be set in any order, and since the
 * class declares no constructor, C# supplies a public parameterless one.
 */
#region spLaporanBukuBesarDetil
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Medinfras.Data.Service;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Serializable lets field-walking serializers such as BinaryFormatter write the private
    /// backing fields by name, so renaming a field such as _tgl changes the serialized form, and
    /// data written before the rename no longer lines up with it.
    /// </summary>
    [Serializable()]
    public class spLaporanBukuBesarDetil
    {
        
        #region Properties
        /// <summary>
        /// Defaults to DateTime.MinValue until set, so an unassigned tgl cannot be told apart here
        /// from one that was given that value.
        /// </summary>
        private DateTime _tgl;
        /// <summary>
        /// The Name and DataType strings are kept in step with the property by hand; changing the
        /// property's name or type does not update them.
        /// </summary>
        [ColumnAttribute(Name ="tgl", DataType="DateTime")]
        public DateTime tgl 
        {
            get
            {
                return _tgl;
            }

            set
            {
                _tgl = value;
            }
        }
        private string _kdj;
        [ColumnAttribute(Name ="kdj", DataType="String")]
        public string kdj 
        {
            get
            {
                return _kdj;
            }

            set
            {
                _kdj = value;
            }
        }
        private string _noTransaksi;
        [ColumnAttribute(Name ="noTransaksi", DataType="String")]
        public string noTransaksi 
        {
            get
            {
                return _noTransaksi;
            }

            set
            {
                _noTransaksi = value;
            }
        }
        /// <summary>
        /// counter is decimal, not an integer type, which is why its DataType string reads
        /// "Decimal"; nothing in the class checks the two against each other.
        /// </summary>
        private decimal _counter;
        [ColumnAttribute(Name ="counter", DataType="Decimal")]
        public decimal counter 
        {
            get
            {
                return _counter;
            }

            set
            {
                _counter = value;
            }
        }
        private string _nopek;
        [ColumnAttribute(Name ="nopek", DataType="String")]
        public string nopek 
        {
            get
            {
                return _nopek;
            }

            set
            {
                _nopek = value;
            }
        }
        private string _napek;
        [ColumnAttribute(Name ="napek", DataType="String")]
        public string napek 
        {
            get
            {
                return _napek;
            }

            set
            {
                _napek = value;
            }
        }
        /// <summary>
        /// The column name is the upper-case DK, unlike the lower-case dk used by
        /// spLaporanRugiLabaperlevel in this namespace.
        /// </summary>
        private string _DK;
        [ColumnAttribute(Name ="DK", DataType="String")]
        public string DK 
        {
            get
            {
                return _DK;
            }

            set
            {
                _DK = value;
            }
        }
        private string _keterangan;
        [ColumnAttribute(Name ="keterangan", DataType="String")]
        public string keterangan 
        {
            get
            {
                return _keterangan;
            }

            set
            {
                _keterangan = value;
            }
        }
        /// <summary>
        /// SaldoAwal, mutasiDebet and mutasiKredit are stored side by side but never combined: with
        /// SaldoAwal 100, mutasiDebet 30 and mutasiKredit 20, the object still holds just those
        /// three numbers, and any figure built from them is left to the caller.
        /// </summary>
        private decimal _SaldoAwal;
        [ColumnAttribute(Name ="SaldoAwal", DataType="Decimal")]
        public decimal SaldoAwal 
        {
            get
            {
                return _SaldoAwal;
            }

            set
            {
                _SaldoAwal = value;
            }
        }
        private decimal _mutasiDebet;
        [ColumnAttribute(Name ="mutasiDebet", DataType="Decimal")]
        public decimal mutasiDebet 
        {
            get
            {
                return _mutasiDebet;
            }

            set
            {
                _mutasiDebet = value;
            }
        }
        private decimal _mutasiKredit;
        [ColumnAttribute(Name ="mutasiKredit", DataType="Decimal")]
        public decimal mutasiKredit 
        {
            get
            {
                return _mutasiKredit;
            }

            set
            {
                _mutasiKredit = value;
            }
        }
        /// <summary>
        /// bool defaults to false, so an unset SA reads the same as an explicit false.
        /// </summary>
        private bool _SA;
        [ColumnAttribute(Name ="SA", DataType="Boolean")]
        public bool SA 
        {
            get
            {
                return _SA;
            }

            set
            {
                _SA = value;
            }
        }
        /// <summary>
        /// TglAwal and TglAkhir sit beside tgl with no check between them: a TglAwal later than
        /// TglAkhir, or a tgl outside both, is accepted as is.
        /// </summary>
        private DateTime _TglAwal;
        [ColumnAttribute(Name ="TglAwal", DataType="DateTime")]
        public DateTime TglAwal 
        {
            get
            {
                return _TglAwal;
            }

            set
            {
                _TglAwal = value;
            }
        }
        private DateTime _TglAkhir;
        [ColumnAttribute(Name ="TglAkhir", DataType="DateTime")]
        public DateTime TglAkhir 
        {
            get
            {
                return _TglAkhir;
            }

            set
            {
                _TglAkhir = value;
            }
        }
        /// <summary>
        /// NopekAwal and NopekAkhir are plain strings with no ordering enforced between them, and
        /// both start as null rather than an empty string.
        /// </summary>
        private string _NopekAwal;
        [ColumnAttribute(Name ="NopekAwal", DataType="String")]
        public string NopekAwal 
        {
            get
            {
                return _NopekAwal;
            }

            set
            {
                _NopekAwal = value;
            }
        }
        private string _NopekAkhir;
        [ColumnAttribute(Name ="NopekAkhir", DataType="String")]
        public string NopekAkhir 
        {
            get
            {
                return _NopekAkhir;
            }

            set
            {
                _NopekAkhir = value;
            }
        }
        #endregion
    }
    #endregion
}
