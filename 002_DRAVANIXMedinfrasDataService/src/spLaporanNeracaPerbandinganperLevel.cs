/*
 * Holds twelve report values in paired form: Tahun, Bulan and saldo each have a second property of
 * the same type (Tahun2, Bulan2, saldo2), giving two sets side by side in one record. Each value
 * sits in a private field behind a get/set property that returns exactly what was stored, and each
 * property carries a ColumnAttribute with its column name and type name as text. No comparison or
 * arithmetic between the two sets happens here.
 */
#region spLaporanNeracaPerbandinganperLevel
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Medinfras.Data.Service;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable()]
    public class spLaporanNeracaPerbandinganperLevel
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
        /// al is Int16, so it only holds -32768 through 32767; a wider source value must be
        /// narrowed, and 40000 makes Convert.ToInt16 throw OverflowException, while an unchecked
        /// cast wraps it to 40000 - 65536 = -25536.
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
        /// gd and tipe are Int32 while al and AcLvl are Int16, so the DataType strings differ
        /// between neighbouring properties and have to follow each property's declared type.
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
        /// <summary>
        /// Tahun and Bulan are strings, not numbers, so "3" and "03" are different texts and
        /// nothing here normalises them.
        /// </summary>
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
        private string _Tahun2;
        [ColumnAttribute(Name ="Tahun2", DataType="String")]
        public string Tahun2 
        {
            get
            {
                return _Tahun2;
            }

            set
            {
                _Tahun2 = value;
            }
        }
        private string _Bulan2;
        [ColumnAttribute(Name ="Bulan2", DataType="String")]
        public string Bulan2 
        {
            get
            {
                return _Bulan2;
            }

            set
            {
                _Bulan2 = value;
            }
        }
        /// <summary>
        /// saldo2 defaults to 0, as saldo does, and no difference between them is kept: values of
        /// 500 and 450 stay two separate numbers, and any gap of 50 is for the caller to work out.
        /// </summary>
        private decimal _saldo2;
        [ColumnAttribute(Name ="saldo2", DataType="Decimal")]
        public decimal saldo2 
        {
            get
            {
                return _saldo2;
            }

            set
            {
                _saldo2 = value;
            }
        }
        #endregion
    }
    #endregion
}
