/*
 * Holds one row of the setvar table, whose key is the pair of the APP and kode columns. SetVarDao
 * fetches and deletes records by that pair. Besides the key, the class carries three string
 * columns, a decimal and a bool, each a field-backed property with no checks. Instances are filled
 * from data rows in SetVarDao.Get and handed to its DbHelper for Insert, Update and Delete.
 */
using DRAVANIX.Data.Core.Dal;
using System;
namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[Table(Name = "setvar")]
	public class SettingParameter : DbDataModel
	{
        /// <summary>
        /// App and Kode are both marked IsPrimaryKey, so a record is identified only by the two
        /// together, which is why SetVarDao.Get and Delete take both app and kode.
        /// </summary>
        private string _App;
        /// <summary>
        /// type: String
        /// primary key
        /// </summary>
        [Column(Name = "APP", DataType = "String", IsPrimaryKey = true)]
        public string App
        {
            get { return _App; }
            set { _App = value; }
        }

        private string _kode;
        /// <summary>
        /// type: String
        /// primary key
        /// </summary>
        [Column(Name = "kode", DataType = "String", IsPrimaryKey = true)]
        public string Kode
        {
            get { return _kode; }
            set { _kode = value; }
        }

        private string _nama;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "nama", DataType = "String")]
        public string Nama
        {
            get { return _nama; }
            set { _nama = value; }
        }

        private string _nilai;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "nilai", DataType = "String")]
        public string Nilai
        {
            get { return _nilai; }
            set { _nilai = value; }
        }

        private string _ket;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "ket", DataType = "String")]
        public string Ket
        {
            get { return _ket; }
            set { _ket = value; }
        }

        /// <summary>
        /// nourut is held as a decimal rather than an int, so a new SettingParameter holds 0m here
        /// and any fractional value is kept as given.
        /// </summary>
        private decimal _nourut;
        /// <summary>
        /// type: Decimal
        /// </summary>
        [Column(Name = "nourut", DataType = "Decimal")]
        public decimal NoUrut
        {
            get { return _nourut; }
            set { _nourut = value; }
        }

        /// <summary>
        /// This property is named visible in lower case, the same as its column, unlike the other
        /// properties in this class.
        /// </summary>
        private bool _visible;
        /// <summary>
        /// type: Boolean
        /// </summary>
        [Column(Name = "visible", DataType = "Boolean")]
        public bool visible
        {
            get { return _visible; }
            set { _visible = value; }
        }
	}
}
