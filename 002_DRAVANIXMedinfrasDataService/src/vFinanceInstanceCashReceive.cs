/*
 * Holds one record as settable properties, each backed by a private field and tagged with a
 * ColumnAttribute whose Name repeats the property name, under a Table attribute named
 * vFinanceInstanceCashReceive. Getters and setters only read and write their fields, and the one
 * numeric column, total, is a double with DataType Double.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] ties the serialized form to the private field names and types below.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceInstanceCashReceive")]
    public class vFinanceInstanceCashReceive
    {
        #region Private Members
       
        /// <summary>
        /// mod and module are separate string fields mapped to separate columns, so a value set on
        /// one is not visible through the other.
        /// </summary>
        private string _mod;
        private string _noInvoice;
        /// <summary>
        /// tglinvoice, tglpiutang, tglmasuk and tglkeluar are non-nullable DateTime. An unset date
        /// reads DateTime.MinValue rather than null and cannot be told apart from a stored value
        /// equal to that date.
        /// </summary>
        private DateTime _tglinvoice;
        private string _nopiutang;
        private DateTime _tglpiutang;
        private string _usrupdate;     
        private string _noreg;
        private string _nama;
        private string _module;
        private string _Penjamin;
        private string _kdinstansi;
        private string _nminstansi;
        private DateTime _tglmasuk;
        private DateTime _tglkeluar;
        private string _nmruang; 
        /// <summary>
        /// total is a double, so arithmetic on it carries binary rounding; for example 0.1 + 0.2
        /// gives 0.30000000000000004, and comparisons for exact equality can fail after such sums.
        /// </summary>
        private double _total;
        #endregion

        #region Public Properties

        [ColumnAttribute(Name = "mod", DataType = "String")]
        public string mod
        {
            get { return _mod; }
            set { _mod = value; }
        }

        [ColumnAttribute(Name = "noInvoice", DataType = "String")]
        public string noInvoice
        {
            get { return _noInvoice; }
            set { _noInvoice = value; }
        }

        [ColumnAttribute(Name = "tglinvoice", DataType = "DateTime")]
        public DateTime tglinvoice
        {
            get { return _tglinvoice; }
            set { _tglinvoice = value; }
        }

        [ColumnAttribute(Name = "nopiutang", DataType = "String")]
        public string nopiutang
        {
            get { return _nopiutang; }
            set { _nopiutang = value; }
        }

        [ColumnAttribute(Name = "tglpiutang", DataType = "DateTime")]
        public DateTime tglpiutang
        {
            get { return _tglpiutang; }
            set { _tglpiutang = value; }
        }

        [ColumnAttribute(Name = "usrupdate", DataType = "String")]
        public string usrupdate
        {
            get { return _usrupdate; }
            set { _usrupdate = value; }
        }
       
        [ColumnAttribute(Name = "noreg", DataType = "String")]
        public string noreg
        {
            get { return _noreg; }
            set { _noreg = value; }
        }

        [ColumnAttribute(Name = "nama", DataType = "String")]
        public string nama
        {
            get { return _nama; }
            set { _nama = value; }
        }

        [ColumnAttribute(Name = "module", DataType = "String")]
        public string module
        {
            get { return _module; }
            set { _module = value; }
        }

        [ColumnAttribute(Name = "Penjamin", DataType = "String")]
        public string Penjamin
        {
            get { return _Penjamin; }
            set { _Penjamin = value; }
        }

        [ColumnAttribute(Name = "kdinstansi", DataType = "String")]
        public string kdinstansi
        {
            get { return _kdinstansi; }
            set { _kdinstansi = value; }
        }

        [ColumnAttribute(Name = "nminstansi", DataType = "String")]
        public string nminstansi
        {
            get { return _nminstansi; }
            set { _nminstansi = value; }
        }

        [ColumnAttribute(Name = "tglmasuk", DataType = "DateTime")]
        public DateTime tglmasuk
        {
            get { return _tglmasuk; }
            set { _tglmasuk = value; }
        }

        [ColumnAttribute(Name = "tglkeluar", DataType = "DateTime")]
        public DateTime tglkeluar
        {
            get { return _tglkeluar; }
            set { _tglkeluar = value; }
        }

        [ColumnAttribute(Name = "nmruang", DataType = "String")]
        public string nmruang
        {
            get { return _nmruang; }
            set { _nmruang = value; }
        }

        /// <summary>
        /// DataType Double matches the double property; changing one without the other leaves the
        /// declared type and the CLR type out of step.
        /// </summary>
        [ColumnAttribute(Name = "total", DataType = "Double")]
        public double total
        {
            get { return _total; }
            set { _total = value; }
        }
        #endregion
    }
}
