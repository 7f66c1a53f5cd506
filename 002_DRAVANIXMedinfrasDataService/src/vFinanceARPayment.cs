/*
 * Carries the values of one record from the source named vFinanceARPayment. Its seventeen private
 * fields mostly have lowercase names, and each is exposed through a property of the same name
 * without the underscore. Every property carries a Column attribute repeating that exact name and
 * type, and the getters and setters only move values in and out of the fields.
 */
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service

{
    /// <summary>
    /// Serializable makes formatter-based serialization write these fields by name, so renaming one
    /// breaks reading of data stored under the old name.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceARPayment")]
    public class vFinanceARPayment

    {
        #region Variable Members

        /// <summary>
        /// Only KdKel and NmKel start with a capital. Since C# and the Column Name both keep the
        /// spelling as written, lookups by name must match this case exactly.
        /// </summary>
        private string _KdKel;
        private string _NmKel;
        private string _notrans;
        /// <summary>
        /// The DateTime fields tgltrans, tglcekgiro and tglinsert default to DateTime.MinValue and
        /// may stay there when never assigned.
        /// </summary>
        private DateTime _tgltrans;
        private string _kdinstansi;
        private string _nminstansi;
        private string _jnbayar;
        private string _nmjnbayar;
        private string _noinvoice;
        /// <summary>
        /// terbayar, jmbayar and total are three independent decimals, each 0m until set. Assigning
        /// one does not recompute either of the others.
        /// </summary>
        private decimal _terbayar;
        private decimal _jmbayar;
        private string _kdbank;
        private string _nmbank;
        private decimal _total;
        private string _nocekgiro;
        private DateTime _tglcekgiro;
        private DateTime _tglinsert;

        #endregion

        #region Public Properties

        /// <summary>
        /// Every DataType string names the CLR type of its property (String, DateTime or Decimal),
        /// and keeping it aligned with the property type keeps the declared and actual types the
        /// same.
        /// </summary>
        [Column(Name = "KdKel", DataType = "String")]
        public string KdKel
        {
            get
            {
                return this._KdKel;
            }
            set
            {
                this._KdKel = value;
            }
        }

        [Column(Name = "NmKel", DataType = "String")]
        public string NmKel
        {
            get
            {
                return this._NmKel;
            }
            set
            {
                this._NmKel = value;
            }
        }

        [Column(Name = "notrans", DataType = "String")]
        public string notrans
        {
            get
            {
                return this._notrans;
            }
            set
            {
                this._notrans = value;
            }
        }

        [Column(Name = "tgltrans", DataType = "DateTime")]
        public DateTime tgltrans
        {
            get
            {
                return this._tgltrans;
            }
            set
            {
                this._tgltrans = value;
            }
        }

        /// <summary>
        /// kdinstansi and nminstansi are set separately, and nothing checks that a code and a name
        /// belong together.
        /// </summary>
        [Column(Name = "kdinstansi", DataType = "String")]
        public string kdinstansi
        {
            get
            {
                return this._kdinstansi;
            }
            set
            {
                this._kdinstansi = value;
            }
        }

        [Column(Name = "nminstansi", DataType = "String")]
        public string nminstansi
        {
            get
            {
                return this._nminstansi;
            }
            set
            {
                this._nminstansi = value;
            }
        }

        [Column(Name = "jnbayar", DataType = "String")]
        public string jnbayar
        {
            get
            {
                return this._jnbayar;
            }
            set
            {
                this._jnbayar = value;
            }
        }

        [Column(Name = "nmjnbayar", DataType = "String")]
        public string nmjnbayar
        {
            get
            {
                return this._nmjnbayar;
            }
            set
            {
                this._nmjnbayar = value;
            }
        }

        [Column(Name = "noinvoice", DataType = "String")]
        public string noinvoice
        {
            get
            {
                return this._noinvoice;
            }
            set
            {
                this._noinvoice = value;
            }
        }

        [Column(Name = "terbayar", DataType = "Decimal")]
        public decimal terbayar
        {
            get
            {
                return this._terbayar;
            }
            set
            {
                this._terbayar = value;
            }
        }

        [Column(Name = "jmbayar", DataType = "Decimal")]
        public decimal jmbayar
        {
            get
            {
                return this._jmbayar;
            }
            set
            {
                this._jmbayar = value;
            }
        }

        [Column(Name = "kdbank", DataType = "String")]
        public string kdbank
        {
            get
            {
                return this._kdbank;
            }
            set
            {
                this._kdbank = value;
            }
        }

        [Column(Name = "nmbank", DataType = "String")]
        public string nmbank
        {
            get
            {
                return this._nmbank;
            }
            set
            {
                this._nmbank = value;
            }
        }

        /// <summary>
        /// total is stored, not summed from terbayar or jmbayar. Setting terbayar to 200 and
        /// jmbayar to 300 leaves total at its prior value.
        /// </summary>
        [Column(Name = "total", DataType = "Decimal")]
        public decimal total
        {
            get
            {
                return this._total;
            }
            set
            {
                this._total = value;
            }
        }

        [Column(Name = "nocekgiro", DataType = "String")]
        public string nocekgiro
        {
            get
            {
                return this._nocekgiro;
            }
            set
            {
                this._nocekgiro = value;
            }
        }

        [Column(Name = "tglcekgiro", DataType = "DateTime")]
        public DateTime tglcekgiro
        {
            get
            {
                return this._tglcekgiro;
            }
            set
            {
                this._tglcekgiro = value;
            }
        }

        /// <summary>
        /// The setter keeps the DateTime exactly as given, including its Kind, with no conversion.
        /// </summary>
        [Column(Name = "tglinsert", DataType = "DateTime")]
        public DateTime tglinsert
        {
            get
            {
                return this._tglinsert;
            }
            set
            {
                this._tglinsert = value;
            }
        }

        #endregion
    }
}
