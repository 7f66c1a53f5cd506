/*
 * Holds one row of named values: each property is backed by a private field and carries a Column
 * attribute whose name matches the property and whose DataType string matches its .NET type. The
 * dates and strings are only carried. The decimal amounts also feed two read-only members, Bruto
 * and PajakPenambahan. These have no field and no Column attribute, and they recompute from the
 * current amounts on every read, so they always reflect the latest values set.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Serialization stores only the private fields, so Bruto and PajakPenambahan are not saved and
    /// are recomputed from the restored amounts after deserialization.
    /// </summary>
    [Serializable]
    public class spRekapJasaMedis
    {
        /// <summary>
        /// A DateTime field cannot be null, so an unset tglawal reads as DateTime.MinValue. Nothing
        /// here checks that tglawal falls on or before tglakhir.
        /// </summary>
        private DateTime _tglawal;
        [Column(Name = "tglawal", DataType = "DateTime")]
        public DateTime tglawal
        {
            get { return _tglawal; }
            set { _tglawal = value; }
        }

        /// <summary>
        /// Like tglawal, this defaults to DateTime.MinValue and no order between the two dates is
        /// enforced by this class.
        /// </summary>
        private DateTime _tglakhir;
        [Column(Name = "tglakhir", DataType = "DateTime")]
        public DateTime tglakhir
        {
            get { return _tglakhir; }
            set { _tglakhir = value; }
        }

        /// <summary>
        /// The person and jabatan strings default to null and are never read by any other member of
        /// this class, so their contents do not affect the computed totals.
        /// </summary>
        private string _person1;
        [Column(Name = "person1", DataType = "String")]
        public string person1
        {
            get { return _person1; }
            set { _person1 = value; }
        }

        private string _person2;
        [Column(Name = "person2", DataType = "String")]
        public string person2
        {
            get { return _person2; }
            set { _person2 = value; }
        }

        private string _person3;
        /// <summary>
        /// String is the same type as string (System.String), so this property behaves exactly like
        /// the other person properties.
        /// </summary>
        [Column(Name = "person3", DataType = "String")]
        public String person3
        {
            get { return _person3; }
            set { _person3 = value; }
        }

        private string _person4;
        [Column(Name = "person4", DataType = "String")]
        public string person4
        {
            get { return _person4; }
            set { _person4 = value; }
        }

        private string _person5;
        [Column(Name = "person5", DataType = "String")]
        public string person5
        {
            get { return _person5; }
            set { _person5 = value; }
        }

        private string _person6;
        [Column(Name = "person6", DataType = "String")]
        public string person6
        {
            get { return _person6; }
            set { _person6 = value; }
        }

        /// <summary>
        /// Each jabatan value is stored independently; setting one does not change any person value
        /// or any other jabatan value.
        /// </summary>
        private string _jabatan1;
        [Column(Name = "jabatan1", DataType = "String")]
        public string jabatan1
        {
            get { return _jabatan1; }
            set { _jabatan1 = value; }
        }

        private string _jabatan2;
        [Column(Name = "jabatan2", DataType = "String")]
        public string jabatan2
        {
            get { return _jabatan2; }
            set { _jabatan2 = value; }
        }

        private string _jabatan3;
        [Column(Name = "jabatan3", DataType = "String")]
        public string jabatan3
        {
            get { return _jabatan3; }
            set { _jabatan3 = value; }
        }
        
        private string _jabatan4;
        [Column(Name = "jabatan4", DataType = "String")]
        public string jabatan4
        {
            get { return _jabatan4; }
            set { _jabatan4 = value; }
        }

        private string _jabatan5;
        [Column(Name = "jabatan5", DataType = "String")]
        public string jabatan5
        {
            get { return _jabatan5; }
            set { _jabatan5 = value; }
        }
        private string _jabatan6;
        [Column(Name = "jabatan6", DataType = "String")]
        public string jabatan6
        {
            get { return _jabatan6; }
            set { _jabatan6 = value; }
        }

        /// <summary>
        /// kddokter, nmdokter, npwp and nmsmf are kept exactly as set, with no format, length or
        /// null checks.
        /// </summary>
        private string _kddokter;
        [Column(Name = "kddokter", DataType = "String")]
        public string kddokter
        {
            get { return _kddokter; }
            set { _kddokter = value; }
        }

        private string _nmdokter;
        [Column(Name = "nmdokter", DataType = "String")]
        public string nmdokter
        {
            get { return _nmdokter; }
            set { _nmdokter = value; }
        }

        private string _npwp;
        [Column(Name = "npwp", DataType = "String")]
        public string npwp
        {
            get { return _npwp; }
            set { _npwp = value; }
        }

        private string _nmsmf;
        [Column(Name = "nmsmf", DataType = "String")]
        public string nmsmf
        {
            get { return _nmsmf; }
            set { _nmsmf = value; }
        }
        
        /// <summary>
        /// Decimal fields default to 0, so any tunai or lunas amount left unset adds nothing to
        /// Bruto.
        /// </summary>
        private decimal _tunaiRI;
        [Column(Name = "tunaiRI", DataType = "Decimal")]
        public decimal tunaiRI
        {
            get { return _tunaiRI; }
            set { _tunaiRI = value; }
        }

        private decimal _tunaiRJ;
        [Column(Name = "tunaiRJ", DataType = "Decimal")]
        public decimal tunaiRJ
        {
            get { return _tunaiRJ; }
            set { _tunaiRJ = value; }
        }

        private decimal _tunaiRD;
        [Column(Name = "tunaiRD", DataType = "Decimal")]
        public decimal tunaiRD
        {
            get { return _tunaiRD; }
            set { _tunaiRD = value; }
        }

        private decimal _tunaiMD;
        [Column(Name = "tunaiMD", DataType = "Decimal")]
        public decimal tunaiMD
        {
            get { return _tunaiMD; }
            set { _tunaiMD = value; }
        }
        /// <summary>
        /// tunaiMCU is the fifth and last tunai term summed by Bruto.
        /// </summary>
        private decimal _tunaiMCU;
        [Column(Name = "tunaiMCU", DataType = "Decimal")]
        public decimal tunaiMCU
        {
            get { return _tunaiMCU; }
            set { _tunaiMCU = value; }
        }

        private decimal _lunasRI;
        [Column(Name = "lunasRI", DataType = "Decimal")]
        public decimal lunasRI
        {
            get { return _lunasRI; }
            set { _lunasRI = value; }
        }

        private decimal _lunasRJ;
        [Column(Name = "lunasRJ", DataType = "Decimal")]
        public decimal lunasRJ
        {
            get { return _lunasRJ; }
            set { _lunasRJ = value; }
        }

        private decimal _lunasRD;
        [Column(Name = "lunasRD", DataType = "Decimal")]
        public decimal lunasRD
        {
            get { return _lunasRD; }
            set { _lunasRD = value; }
        }

        private decimal _lunasMD;
        [Column(Name = "lunasMD", DataType = "Decimal")]
        public decimal lunasMD
        {
            get { return _lunasMD; }
            set { _lunasMD = value; }
        }
        /// <summary>
        /// lunasMCU is the last of the ten terms in Bruto.
        /// </summary>
        private decimal _lunasMCU;
        [Column(Name = "lunasMCU", DataType = "Decimal")]
        public decimal lunasMCU
        {
            get { return _lunasMCU; }
            set { _lunasMCU = value; }
        }

        /// <summary>
        /// The five kredit amounts are not part of Bruto or PajakPenambahan, so changing them
        /// leaves both computed values unchanged.
        /// </summary>
        private decimal _kreditRI;
        [Column(Name = "kreditRI", DataType = "Decimal")]
        public decimal kreditRI
        {
            get { return _kreditRI; }
            set { _kreditRI = value; }
        }

        private decimal _kreditRJ;
        [Column(Name = "kreditRJ", DataType = "Decimal")]
        public decimal kreditRJ
        {
            get { return _kreditRJ; }
            set { _kreditRJ = value; }
        }

        private decimal _kreditRD;
        [Column(Name = "kreditRD", DataType = "Decimal")]
        public decimal kreditRD
        {
            get { return _kreditRD; }
            set { _kreditRD = value; }
        }

        private decimal _kreditMD;
        [Column(Name = "kreditMD", DataType = "Decimal")]
        public decimal kreditMD
        {
            get { return _kreditMD; }
            set { _kreditMD = value; }
        }
        private decimal _kreditMCU;
        [Column(Name = "kreditMCU", DataType = "Decimal")]
        public decimal kreditMCU
        {
            get { return _kreditMCU; }
            set { _kreditMCU = value; }
        }

        /// <summary>
        /// pajak and pajak2 are stored values only. Neither computed property reads them, and they
        /// are not filled from PajakPenambahan here.
        /// </summary>
        private decimal _pajak;
        [Column(Name = "pajak", DataType = "Decimal")]
        public decimal pajak
        {
            get { return _pajak; }
            set { _pajak = value; }
        }

        private decimal _pajak2;
        [Column(Name = "pajak2", DataType = "Decimal")]
        public decimal pajak2
        {
            get { return _pajak2; }
            set { _pajak2 = value; }
        }

        /// <summary>
        /// penambahan is the only input to PajakPenambahan.
        /// </summary>
        private decimal _penambahan;
        [Column(Name = "penambahan", DataType = "Decimal")]
        public decimal penambahan
        {
            get { return _penambahan; }
            set { _penambahan = value; }
        }
        /// <summary>
        /// pengurangan is read by neither computed property, so it is not subtracted from Bruto
        /// here.
        /// </summary>
        private decimal _pengurangan;
        [Column(Name = "pengurangan", DataType = "Decimal")]
        public decimal pengurangan
        {
            get { return _pengurangan; }
            set { _pengurangan = value; }
        }
        /// <summary>
        /// Kept as set; it is not derived from Bruto or any other amount in this class.
        /// </summary>
        private decimal _jasakenapajak;
        [Column(Name = "jasakenapajak", DataType = "Decimal")]
        public decimal jasakenapajak
        {
            get { return _jasakenapajak; }
            set { _jasakenapajak = value; }
        }

        /// <summary>
        /// Sums the five tunai and five lunas amounts and leaves out kredit, pajak, pajak2,
        /// penambahan, pengurangan and jasakenapajak. For example, tunaiRI 100000 plus lunasRJ
        /// 50000, with all other terms 0, gives 150000.
        /// </summary>
        public decimal Bruto
        {
            get 
            {
                // Decimal addition is checked, so a sum past decimal.MaxValue throws
                // OverflowException instead of wrapping. Negative amounts reduce the total.
                return tunaiRI + tunaiRJ + tunaiRD + tunaiMD + tunaiMCU + lunasRI + lunasRJ + lunasRD + lunasMD + lunasMCU;
            }
        }

        /// <summary>
        /// Returns 7.5 percent of penambahan, computed fresh on each read and not rounded.
        /// </summary>
        public decimal PajakPenambahan
        {
            get
            {
                // Multiplying before dividing keeps the result exact: 200000 * 7.5 = 1500000, and
                // / 100 gives 15000. With 333 the result is 24.975, which is left unrounded. A
                // negative penambahan gives a negative result.
                return _penambahan * Convert.ToDecimal(7.5) / 100;
            }
        }
    }
}
