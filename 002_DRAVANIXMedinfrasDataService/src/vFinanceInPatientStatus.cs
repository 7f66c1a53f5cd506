/*
 * Holds one record as settable properties, each backed by a private field and tagged with a
 * ColumnAttribute named after the property, under a Table attribute named vFinanceInPatientStatus.
 * Nothing is computed: every getter returns its field exactly as last set.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] makes the private fields below the serialized form of an instance.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceInPatientStatus")]
    public class vFinanceInPatientStatus
    {
        #region Private Members

        private string _noreg;
        private decimal _totaltagihan;
        private decimal _totalpembayaran;
        /// <summary>
        /// selisih is stored as supplied and is not derived from the two totals in this class. For
        /// example, totaltagihan 500000 and totalpembayaran 300000 leave selisih at whatever was
        /// last set, or 0 if it was never set.
        /// </summary>
        private decimal _selisih;
        private string _norm;
        private string _nama;
        private string _ruangan;
        private string _kdGroupRuang;
        /// <summary>
        /// nmruang, nmruang2 and ruangan are three independent strings, and none is derived from
        /// another or from kdGroupRuang.
        /// </summary>
        private string _nmruang;
        private string _nmruang2;
        /// <summary>
        /// tglmasuk is a DateTime and jammasuk a separate string. This class never combines them,
        /// so a combined value must be assembled from both by whoever reads them.
        /// </summary>
        private DateTime _tglmasuk;
        private string _jammasuk;
        /// <summary>
        /// tgljmmasukkamar and TglJamKamar are distinct DateTime fields mapped to distinct columns.
        /// Setting one never updates the other, and each reads DateTime.MinValue until set.
        /// </summary>
        private DateTime _tgljmmasukkamar;
        private string _kdjmbayar;
        private DateTime _TglJamKamar;
        #endregion

        #region Public Properties

        [ColumnAttribute(Name = "noreg", DataType = "String")]
        public string noreg
        {
            get { return _noreg; }
            set { _noreg = value; }
        }

        [ColumnAttribute(Name = "totaltagihan", DataType = "Decimal")]
        public decimal totaltagihan
        {
            get { return _totaltagihan; }
            set { _totaltagihan = value; }
        }

        [ColumnAttribute(Name = "totalpembayaran", DataType = "Decimal")]
        public decimal totalpembayaran
        {
            get { return _totalpembayaran; }
            set { _totalpembayaran = value; }
        }

        [ColumnAttribute(Name = "selisih", DataType = "Decimal")]
        public decimal selisih
        {
            get { return _selisih; }
            set { _selisih = value; }
        }

        [ColumnAttribute(Name = "norm", DataType = "String")]
        public string norm
        {
            get { return _norm; }
            set { _norm = value; }
        }

        [ColumnAttribute(Name = "nama", DataType = "String")]
        public string nama
        {
            get { return _nama; }
            set { _nama = value; }
        }

        [ColumnAttribute(Name = "ruangan", DataType = "String")]
        public string ruangan
        {
            get { return _ruangan; }
            set { _ruangan = value; }
        }

        [ColumnAttribute(Name = "kdGroupRuang", DataType = "String")]
        public string kdGroupRuang
        {
            get { return _kdGroupRuang; }
            set { _kdGroupRuang = value; }
        }

        [ColumnAttribute(Name = "nmruang", DataType = "String")]
        public string nmruang
        {
            get { return _nmruang; }
            set { _nmruang = value; }
        }

        [ColumnAttribute(Name = "nmruang2", DataType = "String")]
        public string nmruang2
        {
            get { return _nmruang2; }
            set { _nmruang2 = value; }
        }

        [ColumnAttribute(Name = "tglmasuk", DataType = "DateTime")]
        public DateTime tglmasuk
        {
            get { return _tglmasuk; }
            set { _tglmasuk = value; }
        }

        [ColumnAttribute(Name = "jammasuk", DataType = "String")]
        public string jammasuk
        {
            get { return _jammasuk; }
            set { _jammasuk = value; }
        }

        [ColumnAttribute(Name = "tgljmmasukkamar", DataType = "DateTime")]
        public DateTime tgljmmasukkamar
        {
            get { return _tgljmmasukkamar; }
            set { _tgljmmasukkamar = value; }
        }

        [ColumnAttribute(Name = "kdjmbayar", DataType = "String")]
        public string kdjmbayar
        {
            get { return _kdjmbayar; }
            set { _kdjmbayar = value; }
        }

        [ColumnAttribute(Name = "TglJamKamar", DataType = "DateTime")]
        public DateTime TglJamKamar
        {
            get { return _TglJamKamar; }
            set { _TglJamKamar = value; }
        }

        #endregion
    }
}
