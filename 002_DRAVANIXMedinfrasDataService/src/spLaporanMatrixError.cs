/*
 * Holds seven values copied to and from a data source, each in a private field exposed through an
 * unchecked get/set property and tagged with a ColumnAttribute that names the same column and
 * gives its type as text. Nothing is computed, and no state is shared between instances.
 */
#region spLaporanMatrixError
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Medinfras.Data.Service;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable()]
    public class spLaporanMatrixError
    {
        
        #region Properties
        /// <summary>
        /// Like every string here, nmkduser starts as null until assigned.
        /// </summary>
        private string _nmkduser;
        [ColumnAttribute(Name ="nmkduser", DataType="String")]
        public string nmkduser 
        {
            get
            {
                return _nmkduser;
            }

            set
            {
                _nmkduser = value;
            }
        }
        private string _modul;
        [ColumnAttribute(Name ="modul", DataType="String")]
        public string modul 
        {
            get
            {
                return _modul;
            }

            set
            {
                _modul = value;
            }
        }
        private DateTime _ndate;
        [ColumnAttribute(Name ="ndate", DataType="DateTime")]
        public DateTime ndate 
        {
            get
            {
                return _ndate;
            }

            set
            {
                _ndate = value;
            }
        }
        /// <summary>
        /// NoUrut is stored as a string, so leading zeros or spaces survive unchanged and no
        /// numeric range applies.
        /// </summary>
        private string _NoUrut;
        [ColumnAttribute(Name ="NoUrut", DataType="String")]
        public string NoUrut 
        {
            get
            {
                return _NoUrut;
            }

            set
            {
                _NoUrut = value;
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
        /// TglAwal and TglAkhir both default to DateTime.MinValue and are not compared with each
        /// other or with ndate, so a range whose end precedes its start is stored as given.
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
        #endregion
    }
    #endregion
}
