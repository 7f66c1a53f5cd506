/*
 * Holds one record as settable properties, each backed by a private field and tagged with a
 * ColumnAttribute whose Name repeats the property name, under a Table attribute named
 * vFinanceServiceCashReceive. Its amounts tpasien, tinstansi, qtypasien and qtyinstansi are
 * double, and two read-only decimal properties, Total and Tqty, convert and add them on every
 * read. The computed properties carry no ColumnAttribute and keep no state, so they always reflect
 * the current field values.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] makes the private fields the serialized form; Total and Tqty are not part of
    /// it, since they have no backing field.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceServiceCashReceive")]
    public class vFinanceServiceCashReceive
    {
        #region Private Members

        private string _Urutan;
        private string _noreg;
        private string _norm;
        private string _GroupUnit;
        private string _KelompokUnit;
        private string _Kelompok;
        private string _kdlayan;
        private string _kddokter;
        /// <summary>
        /// The quantity and amount fields are double. They reach callers as decimal only through
        /// Total and Tqty, while their own properties return the raw double.
        /// </summary>
        private double _qtypasien;
        private double _qtyinstansi;
        private double _tpasien;
        private double _tinstansi;
        private DateTime _tglinsert;
        private string _nmlayan;
        private string _kdgroup;
        private string _nmgroup;
        private string _kdunit;
        private string _nmunit;
        private string _kdpengirim;
        private string _nopengirim;
        private string _nama;
        private string _nmdokter;
        private string _nmkdpengirim;
        private string _nmpengirim;
        #endregion

        /// <summary>
        /// Converts tpasien and tinstansi to decimal before adding, so the sum is done in decimal;
        /// for example 125000.5 and 74999.5 give 200000.0. Convert.ToDecimal keeps at most 15
        /// significant digits of each double, and a double outside the decimal range throws
        /// OverflowException on read.
        /// </summary>
        public decimal Total
        {
            get
            {
                return Convert.ToDecimal(tpasien) + Convert.ToDecimal(tinstansi);
            }
        }

        /// <summary>
        /// Adds qtyinstansi and qtypasien after converting each to decimal; for example 2 and 1
        /// give 3, and both unset give 0. The same 15-digit rounding and OverflowException rules as
        /// Total apply.
        /// </summary>
        public decimal Tqty
        {
            get
            {
                return Convert.ToDecimal(qtyinstansi) + Convert.ToDecimal(qtypasien);
            }
        }

        #region Public Properties
        /// <summary>
        /// Urutan is a string, so ordering by it compares text rather than numbers.
        /// </summary>
        [ColumnAttribute(Name = "Urutan", DataType = "String")]
        public string Urutan
        {
            get { return _Urutan; }
            set { _Urutan = value; }
        }

        [ColumnAttribute(Name = "noreg", DataType = "String")]
        public string noreg
        {
            get { return _noreg; }
            set { _noreg = value; }
        }

        [ColumnAttribute(Name = "norm", DataType = "String")]
        public string norm
        {
            get { return _norm; }
            set { _norm = value; }
        }

        [ColumnAttribute(Name = "GroupUnit", DataType = "String")]
        public string GroupUnit
        {
            get { return _GroupUnit; }
            set { _GroupUnit = value; }
        }

        [ColumnAttribute(Name = "KelompokUnit", DataType = "String")]
        public string KelompokUnit
        {
            get { return _KelompokUnit; }
            set { _KelompokUnit = value; }
        }

        [ColumnAttribute(Name = "Kelompok", DataType = "String")]
        public string Kelompok
        {
            get { return _Kelompok; }
            set { _Kelompok = value; }
        }

        [ColumnAttribute(Name = "kdlayan", DataType = "String")]
        public string kdlayan
        {
            get { return _kdlayan; }
            set { _kdlayan = value; }
        }

        [ColumnAttribute(Name = "kddokter", DataType = "String")]
        public string kddokter
        {
            get { return _kddokter; }
            set { _kddokter = value; }
        }

        /// <summary>
        /// The DataType Double strings on the four numeric columns match their double properties,
        /// while the computed Total and Tqty, though decimal, declare no column.
        /// </summary>
        [ColumnAttribute(Name = "qtypasien", DataType = "Double")]
        public double qtypasien
        {
            get { return _qtypasien; }
            set { _qtypasien = value; }
        }

        [ColumnAttribute(Name = "qtyinstansi", DataType = "Double")]
        public double qtyinstansi
        {
            get { return _qtyinstansi; }
            set { _qtyinstansi = value; }
        }

        [ColumnAttribute(Name = "tpasien", DataType = "Double")]
        public double tpasien
        {
            get { return _tpasien; }
            set { _tpasien = value; }
        }

        [ColumnAttribute(Name = "tinstansi", DataType = "Double")]
        public double tinstansi
        {
            get { return _tinstansi; }
            set { _tinstansi = value; }
        }

        /// <summary>
        /// tglinsert is a non-nullable DateTime and reads DateTime.MinValue until set.
        /// </summary>
        [ColumnAttribute(Name = "tglinsert", DataType = "DateTime")]
        public DateTime tglinsert
        {
            get { return _tglinsert; }
            set { _tglinsert = value; }
        }

        [ColumnAttribute(Name = "nmlayan", DataType = "String")]
        public string nmlayan
        {
            get { return _nmlayan; }
            set { _nmlayan = value; }
        }

        [ColumnAttribute(Name = "kdgroup", DataType = "String")]
        public string kdgroup
        {
            get { return _kdgroup; }
            set { _kdgroup = value; }
        }

        [ColumnAttribute(Name = "nmgroup", DataType = "String")]
        public string nmgroup
        {
            get { return _nmgroup; }
            set { _nmgroup = value; }
        }

        [ColumnAttribute(Name = "kdunit", DataType = "String")]
        public string kdunit
        {
            get { return _kdunit; }
            set { _kdunit = value; }
        }

        [ColumnAttribute(Name = "nmunit", DataType = "String")]
        public string nmunit
        {
            get { return _nmunit; }
            set { _nmunit = value; }
        }

        [ColumnAttribute(Name = "kdpengirim", DataType = "String")]
        public string kdpengirim
        {
            get { return _kdpengirim; }
            set { _kdpengirim = value; }
        }

        [ColumnAttribute(Name = "nopengirim", DataType = "String")]
        public string nopengirim
        {
            get { return _nopengirim; }
            set { _nopengirim = value; }
        }

        [ColumnAttribute(Name = "nama", DataType = "String")]
        public string nama
        {
            get { return _nama; }
            set { _nama = value; }
        }

        [ColumnAttribute(Name = "nmdokter", DataType = "String")]
        public string nmdokter
        {
            get { return _nmdokter; }
            set { _nmdokter = value; }
        }

        /// <summary>
        /// nmkdpengirim, nmpengirim, kdpengirim and nopengirim are four independent strings, and
        /// this class neither derives nor checks one from another.
        /// </summary>
        [ColumnAttribute(Name = "nmkdpengirim", DataType = "String")]
        public string nmkdpengirim
        {
            get { return _nmkdpengirim; }
            set { _nmkdpengirim = value; }
        }

        [ColumnAttribute(Name = "nmpengirim", DataType = "String")]
        public string nmpengirim
        {
            get { return _nmpengirim; }
            set { _nmpengirim = value; }
        }
        #endregion
    }
}
