/*
 * Holds one record of service and payment data as mutable properties, each backed by a private
 * field and tagged with a ColumnAttribute whose Name repeats the property name, under a Table
 * attribute named vFinanceEmergencyServiceCashReceive. The class has no logic: every getter
 * returns its field and every setter stores the value unchanged. Its amounts qtypasien,
 * qtyinstansi, tpasien and tinstansi are decimal here, and it offers no summed properties, so any
 * total of them has to be formed from the individual values.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] marks the type for runtime serialization of its private fields, so the field
    /// names and types below are part of the serialized form.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceEmergencyServiceCashReceive")]
    public class vFinanceEmergencyServiceCashReceive
    {
        #region Private Members

        /// <summary>
        /// Urutan is held as a string, so any ordering on it compares text; for example "10" sorts
        /// before "9" under ordinal string comparison.
        /// </summary>
        private string _Urutan;
        private string _GroupUnit;
        private string _KelompokUnit;
        private string _Kelompok;
        /// <summary>
        /// tglinsert is a non-nullable DateTime and reads DateTime.MinValue until a value is set.
        /// </summary>
        private DateTime _tglinsert;
        private string _kdlayan;
        private string _kddokter;
        /// <summary>
        /// The four amount fields are decimal, unlike the double fields of the same names in
        /// vFinanceServiceCashReceive. Code moving values between the two classes needs an explicit
        /// conversion between decimal and double.
        /// </summary>
        private decimal _qtypasien;
        private decimal _qtyinstansi;
        private decimal _tpasien;
        private decimal _tinstansi;
        private string _nmlayan;
        private string _kdgroup;
        private string _nmgroup;
        private string _kdunit;
        private string _nmunit;
        private string _kdpengirim;
        private string _nopengirim;
        /// <summary>
        /// noreg and norm are plain strings with no format check, so null, empty or duplicate
        /// values are all accepted.
        /// </summary>
        private string _noreg;
        private string _norm;
        private string _namaPasien;
        private string _nmInstansi;
        private string _kdperusahaan;

        #endregion

        #region Public Properties

        [ColumnAttribute(Name = "Urutan", DataType = "String")]
        public string Urutan
        {
            get { return _Urutan; }
            set { _Urutan = value; }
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

        [ColumnAttribute(Name = "tglinsert", DataType = "DateTime")]
        public DateTime tglinsert
        {
            get { return _tglinsert; }
            set { _tglinsert = value; }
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
        /// Each amount column declares DataType Decimal to match its decimal property; changing the
        /// property type without that string leaves the two out of step.
        /// </summary>
        [ColumnAttribute(Name = "qtypasien", DataType = "Decimal")]
        public decimal qtypasien
        {
            get { return _qtypasien; }
            set { _qtypasien = value; }
        }

        [ColumnAttribute(Name = "qtyinstansi", DataType = "Decimal")]
        public decimal qtyinstansi
        {
            get { return _qtyinstansi; }
            set { _qtyinstansi = value; }
        }

        [ColumnAttribute(Name = "tpasien", DataType = "Decimal")]
        public decimal tpasien
        {
            get { return _tpasien; }
            set { _tpasien = value; }
        }

        [ColumnAttribute(Name = "tinstansi", DataType = "Decimal")]
        public decimal tinstansi
        {
            get { return _tinstansi; }
            set { _tinstansi = value; }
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

        [ColumnAttribute(Name = "namaPasien", DataType = "String")]
        public string namaPasien
        {
            get { return _namaPasien; }
            set { _namaPasien = value; }
        }

        [ColumnAttribute(Name = "nmInstansi", DataType = "String")]
        public string nmInstansi
        {
            get { return _nmInstansi; }
            set { _nmInstansi = value; }
        }

        /// <summary>
        /// kdperusahaan appears only in this class among these record types, and like the other
        /// setters it stores the value without validation.
        /// </summary>
        [ColumnAttribute(Name = "kdperusahaan", DataType = "String")]
        public string kdperusahaan
        {
            get { return _kdperusahaan; }
            set { _kdperusahaan = value; }
        }
        #endregion
    }
}
