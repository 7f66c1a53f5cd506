/*
 * Holds nineteen values for one record: four decimals (saldo, sa, md, mk), a second set of four
 * carrying the Lalu suffix, and text and level fields whose names match those in the other
 * level-report classes here. Every property is a get/set pair over a private field with no checks,
 * and each carries a ColumnAttribute whose Name repeats the property name and whose DataType names
 * its type. No decimal is derived from another, so setting them in any order gives the same
 * object.
 */
#region spLaporanRugiLabaperlevel
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Medinfras.Data.Service;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable()]
    public class spLaporanRugiLabaperlevel
    {
        
        #region Properties
        /// <summary>
        /// saldo is stored on its own and not recomputed from sa, md and mk: setting sa 100, md 40
        /// and mk 15 leaves saldo at whatever was last assigned, 0 by default, rather than any
        /// combination of the three.
        /// </summary>
        private decimal _saldo;
        [ColumnAttribute(Name ="saldo", DataType="Decimal")]
        public decimal saldo 
        {
            get
            {
                return _saldo;
            }

            set
            {
                _saldo = value;
            }
        }
        private decimal _sa;
        [ColumnAttribute(Name ="sa", DataType="Decimal")]
        public decimal sa 
        {
            get
            {
                return _sa;
            }

            set
            {
                _sa = value;
            }
        }
        private decimal _md;
        [ColumnAttribute(Name ="md", DataType="Decimal")]
        public decimal md 
        {
            get
            {
                return _md;
            }

            set
            {
                _md = value;
            }
        }
        private decimal _mk;
        [ColumnAttribute(Name ="mk", DataType="Decimal")]
        public decimal mk 
        {
            get
            {
                return _mk;
            }

            set
            {
                _mk = value;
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
        /// al and arg are Int16, limited to -32768 through 32767, while gd and tipe are Int32.
        /// </summary>
        private Int16 _al;
        [ColumnAttribute(Name ="al", DataType="Int16")]
        public Int16 al 
        {
            get
            {
                return _al;
            }

            set
            {
                _al = value;
            }
        }
        /// <summary>
        /// ga holds text and starts as null; it is independent of gd, which is an Int32.
        /// </summary>
        private string _ga;
        [ColumnAttribute(Name ="ga", DataType="String")]
        public string ga 
        {
            get
            {
                return _ga;
            }

            set
            {
                _ga = value;
            }
        }
        private Int32 _gd;
        [ColumnAttribute(Name ="gd", DataType="Int32")]
        public Int32 gd 
        {
            get
            {
                return _gd;
            }

            set
            {
                _gd = value;
            }
        }
        private Int16 _arg;
        [ColumnAttribute(Name ="arg", DataType="Int16")]
        public Int16 arg 
        {
            get
            {
                return _arg;
            }

            set
            {
                _arg = value;
            }
        }
        /// <summary>
        /// The column is the lower-case dk, while spLaporanBukuBesarDetil uses the upper-case DK.
        /// </summary>
        private string _dk;
        [ColumnAttribute(Name ="dk", DataType="String")]
        public string dk 
        {
            get
            {
                return _dk;
            }

            set
            {
                _dk = value;
            }
        }
        private Int32 _tipe;
        [ColumnAttribute(Name ="tipe", DataType="Int32")]
        public Int32 tipe 
        {
            get
            {
                return _tipe;
            }

            set
            {
                _tipe = value;
            }
        }
        private string _Tahun;
        [ColumnAttribute(Name ="Tahun", DataType="String")]
        public string Tahun 
        {
            get
            {
                return _Tahun;
            }

            set
            {
                _Tahun = value;
            }
        }
        private string _Bulan;
        [ColumnAttribute(Name ="Bulan", DataType="String")]
        public string Bulan 
        {
            get
            {
                return _Bulan;
            }

            set
            {
                _Bulan = value;
            }
        }
        /// <summary>
        /// AcLvl is Int32 here, wider than the Int16 AcLvl in spLaporanNeracaperlevel and
        /// spLaporanNeracaPerbandinganperLevel, so a value such as 40000 fits here but not there.
        /// </summary>
        private Int32 _AcLvl;
        [ColumnAttribute(Name ="AcLvl", DataType="Int32")]
        public Int32 AcLvl 
        {
            get
            {
                return _AcLvl;
            }

            set
            {
                _AcLvl = value;
            }
        }
        /// <summary>
        /// saldoLalu, saLalu, mdLalu and mkLalu mirror saldo, sa, md and mk as a second set of
        /// decimals; nothing links a field to its counterpart, so each has to be filled separately
        /// and an unset one stays 0.
        /// </summary>
        private decimal _saldoLalu;
        [ColumnAttribute(Name ="saldoLalu", DataType="Decimal")]
        public decimal saldoLalu 
        {
            get
            {
                return _saldoLalu;
            }

            set
            {
                _saldoLalu = value;
            }
        }
        private decimal _saLalu;
        [ColumnAttribute(Name ="saLalu", DataType="Decimal")]
        public decimal saLalu 
        {
            get
            {
                return _saLalu;
            }

            set
            {
                _saLalu = value;
            }
        }
        private decimal _mdLalu;
        [ColumnAttribute(Name ="mdLalu", DataType="Decimal")]
        public decimal mdLalu 
        {
            get
            {
                return _mdLalu;
            }

            set
            {
                _mdLalu = value;
            }
        }
        private decimal _mkLalu;
        [ColumnAttribute(Name ="mkLalu", DataType="Decimal")]
        public decimal mkLalu 
        {
            get
            {
                return _mkLalu;
            }

            set
            {
                _mkLalu = value;
            }
        }
        #endregion
    }
    #endregion
}
