/*
 * Holds one row of the vPharmacyABC view as a standalone class with no base type. Every private
 * field backs a public property, and its ColumnAttribute repeats the field's name as the column
 * name and gives the data type. No member computes anything; values are only stored and returned.
 * Any relation among the quantity, price and grouping columns is therefore left to the code that
 * fills and reads the object. Property names are lower-case to match the column names exactly. The
 * Serializable attribute lets instances pass through .NET serialization.
 */
using System;

namespace DRAVANIX.Valsazo.Data.Service
{
	[Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vPharmacyABC")]
    public class vPharmacyABC
    {
        #region Private Members, property prototype: TABLE COLUMN NAME
        /// <summary>
        /// The fields before the blank line hold string codes and names, one DateTime, and four
        /// doubles for quantities and prices in and out. Each is set independently of the others.
        /// </summary>
        private string _kdtransaksi;
        private string _nmkduser;
        private string _notransaksi;
        /// <summary>
        /// tgltransaksi is the only DateTime in the class and stays DateTime.MinValue until
        /// assigned.
        /// </summary>
        private DateTime _tgltransaksi;
        private string _kdgudang;
        private string _kdlokasi;
        private string _kdbarang;
        /// <summary>
        /// Quantities and prices are double, so any product or sum of them carries binary
        /// floating-point rounding. QtyIn and QtyOut are separate values, and no balance between
        /// them is derived here.
        /// </summary>
        private double _QtyIn;
        private double _QtyOut;
        private double _PriceIn;
        private double _PriceOut;
        private string _nmgudang;
        private string _nmlokasi;
        private string _nmdesc1;
        private string _kdsatuankc;
        private string _satuankc;

        /// <summary>
        /// The fields after the blank line form a second group of strings and Int32 values, each
        /// mapped one to one to its column. None is derived from the first group.
        /// </summary>
        private string _nmkelompok;
        /// <summary>
        /// bts and jumlah_item are Int32 columns that stay zero when not set, with no range check.
        /// </summary>
        private int _bts;
        private int _jumlah_item;
        /// <summary>
        /// a, b, c, abc and abcOld are independent strings. The class neither builds abc from the
        /// other three nor compares abc with abcOld.
        /// </summary>
        private string _a;
        private string _b;
        private string _c;
        private string _abc;
        private string _abcOld;
        private int _chkupd;

        #endregion

        #region Public Property
        /// <summary>
        /// The column name lives only in the attribute's Name text. When renaming a property, keep
        /// that text unchanged so the property still points at the same column.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "kdtransaksi", DataType = "String")]
        public string kdtransaksi
        {
            get { return this._kdtransaksi; }
            set { this._kdtransaksi = value; }
        }
        
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "nmkduser", DataType = "String")]
        public string nmkduser
        {
            get { return this._nmkduser; }
            set { this._nmkduser = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "notransaksi", DataType = "String")]
        public string notransaksi
        {
            get { return this._notransaksi; }
            set { this._notransaksi = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "tgltransaksi", DataType = "DateTime")]
        public DateTime tgltransaksi
        {
            get { return this._tgltransaksi; }
            set { this._tgltransaksi = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "kdgudang", DataType = "String")]
        public string kdgudang
        {
            get { return this._kdgudang; }
            set { this._kdgudang = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "kdlokasi", DataType = "String")]
        public string kdlokasi
        {
            get { return this._kdlokasi; }
            set { this._kdlokasi = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "kdbarang", DataType = "String")]
        public string kdbarang
        {
            get { return this._kdbarang; }
            set { this._kdbarang = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "QtyIn", DataType = "Double")]
        public double QtyIn
        {
            get { return this._QtyIn; }
            set { this._QtyIn = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "QtyOut", DataType = "Double")]
        public double QtyOut
        {
            get { return this._QtyOut; }
            set { this._QtyOut = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PriceIn", DataType = "Double")]
        public double PriceIn
        {
            get { return this._PriceIn; }
            set { this._PriceIn = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PriceOut", DataType = "Double")]
        public double PriceOut
        {
            get { return this._PriceOut; }
            set { this._PriceOut = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "nmgudang", DataType = "String")]
        public string nmgudang
        {
            get { return this._nmgudang; }
            set { this._nmgudang = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "nmlokasi", DataType = "String")]
        public string nmlokasi
        {
            get { return this._nmlokasi; }
            set { this._nmlokasi = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "nmdesc1", DataType = "String")]
        public string nmdesc1
        {
            get { return this._nmdesc1; }
            set { this._nmdesc1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "kdsatuankc", DataType = "String")]
        public string kdsatuankc
        {
            get { return this._kdsatuankc; }
            set { this._kdsatuankc = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "satuankc", DataType = "String")]
        public string satuankc
        {
            get { return this._satuankc; }
            set { this._satuankc = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "nmkelompok", DataType = "String")]
        public string nmkelompok
        {
            get { return this._nmkelompok; }
            set { this._nmkelompok = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "bts", DataType = "Int32")]
        public int bts
        {
            get { return this._bts; }
            set { this._bts = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "jumlah_item", DataType = "Int32")]
        public int jumlah_item
        {
            get { return this._jumlah_item; }
            set { this._jumlah_item = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "a", DataType = "String")]
        public string a
        {
            get { return this._a; }
            set { this._a = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "b", DataType = "String")]
        public string b
        {
            get { return this._b; }
            set { this._b = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "c", DataType = "String")]
        public string c
        {
            get { return this._c; }
            set { this._c = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "abc", DataType = "String")]
        public string abc
        {
            get { return this._abc; }
            set { this._abc = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "abcOld", DataType = "String")]
        public string abcOld
        {
            get { return this._abcOld; }
            set { this._abcOld = value; }
        }

        /// <summary>
        /// chkupd is a plain Int32 with no range check and stays zero until assigned.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "chkupd", DataType = "Int32")]
        public int chkupd
        {
            get { return this._chkupd; }
            set { this._chkupd = value; }
        }

        #endregion
    }
}
