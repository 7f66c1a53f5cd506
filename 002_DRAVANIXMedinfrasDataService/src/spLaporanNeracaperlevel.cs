/*
 * Holds nine values that mirror one set of the paired fields in
 * spLaporanNeracaPerbandinganperLevel, with kdcoa in place of nopek and without Tahun2, Bulan2 and
 * saldo2. Each value is a private field behind a plain get/set property tagged with a
 * ColumnAttribute that gives its column name and type name; there is no validation, computation or
 * shared state.
 */
#region spLaporanNeracaperlevel
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Medinfras.Data.Service;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable()]
    public class spLaporanNeracaperlevel
    {
        
        #region Properties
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
        /// <summary>
        /// kdcoa starts as null and accepts any string, including an empty one.
        /// </summary>
        private string _kdcoa;
        [ColumnAttribute(Name ="kdcoa", DataType="String")]
        public string kdcoa 
        {
            get
            {
                return _kdcoa;
            }

            set
            {
                _kdcoa = value;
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
        /// gd is Int32 and defaults to 0, so an unassigned gd reads as 0.
        /// </summary>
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
        /// AcLvl is Int16 here, as in spLaporanNeracaPerbandinganperLevel but unlike
        /// spLaporanRugiLabaperlevel, where the same-named property is Int32; copying from there
        /// means narrowing, and a value above 32767 will not fit.
        /// </summary>
        private Int16 _AcLvl;
        [ColumnAttribute(Name ="AcLvl", DataType="Int16")]
        public Int16 AcLvl 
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
        #endregion
    }
    #endregion
}
