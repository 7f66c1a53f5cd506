/*
 * Carries the values of one record from the source named vFinanceARWriteOff. Its fourteen private
 * fields each sit behind a public get/set property of the same name without the underscore, and
 * each property's Column attribute gives that name and a type string. Accessors only read or
 * assign their own field, so the class enforces no link between members.
 */
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service

{
    /// <summary>
    /// Serializable means formatter-based serialization copies these private fields by name, so
    /// renaming one changes what is written.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceARWriteOff")]
    public class vFinanceARWriteOff

    {
        #region Variable Members

        /// <summary>
        /// Most names here are lowercase, while Nama and Marga are capitalized. Each Column Name
        /// keeps the exact case of its property, and C# treats differently cased names as distinct.
        /// </summary>
        private string _nopiutang;
        /// <summary>
        /// tglpiutang and tglwriteoff default to DateTime.MinValue, and no order between the two
        /// dates is checked.
        /// </summary>
        private DateTime _tglpiutang;
        private string _noreg;
        /// <summary>
        /// totpiutang is the only decimal here. It starts at 0m and is stored as given, sign and
        /// scale included.
        /// </summary>
        private decimal _totpiutang;
        private string _norm;
        private DateTime _tglwriteoff;
        private string _usrwriteoff;
        private string _kdinstansi;
        private string _jnpiut;
        private string _grouppiut;
        private string _Nama;
        private string _Marga;
        private string _nminstansi;
        private string _nmgrouppiut;

        #endregion

        #region Public Properties

        [Column(Name = "nopiutang", DataType = "String")]
        public string nopiutang
        {
            get
            {
                return this._nopiutang;
            }
            set
            {
                this._nopiutang = value;
            }
        }

        [Column(Name = "tglpiutang", DataType = "DateTime")]
        public DateTime tglpiutang
        {
            get
            {
                return this._tglpiutang;
            }
            set
            {
                this._tglpiutang = value;
            }
        }

        [Column(Name = "noreg", DataType = "String")]
        public string noreg
        {
            get
            {
                return this._noreg;
            }
            set
            {
                this._noreg = value;
            }
        }

        [Column(Name = "totpiutang", DataType = "Decimal")]
        public decimal totpiutang
        {
            get
            {
                return this._totpiutang;
            }
            set
            {
                this._totpiutang = value;
            }
        }

        [Column(Name = "norm", DataType = "String")]
        public string norm
        {
            get
            {
                return this._norm;
            }
            set
            {
                this._norm = value;
            }
        }

        [Column(Name = "tglwriteoff", DataType = "DateTime")]
        public DateTime tglwriteoff
        {
            get
            {
                return this._tglwriteoff;
            }
            set
            {
                this._tglwriteoff = value;
            }
        }

        [Column(Name = "usrwriteoff", DataType = "String")]
        public string usrwriteoff
        {
            get
            {
                return this._usrwriteoff;
            }
            set
            {
                this._usrwriteoff = value;
            }
        }

        /// <summary>
        /// kdinstansi and nminstansi share their names and types with the same-named members of
        /// vFinanceARPayment, although the two classes have no common base type.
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

        [Column(Name = "jnpiut", DataType = "String")]
        public string jnpiut
        {
            get
            {
                return this._jnpiut;
            }
            set
            {
                this._jnpiut = value;
            }
        }

        /// <summary>
        /// grouppiut and nmgrouppiut are assigned separately, and nothing checks that they match.
        /// </summary>
        [Column(Name = "grouppiut", DataType = "String")]
        public string grouppiut
        {
            get
            {
                return this._grouppiut;
            }
            set
            {
                this._grouppiut = value;
            }
        }

        [Column(Name = "Nama", DataType = "String")]
        public string Nama
        {
            get
            {
                return this._Nama;
            }
            set
            {
                this._Nama = value;
            }
        }

        [Column(Name = "Marga", DataType = "String")]
        public string Marga
        {
            get
            {
                return this._Marga;
            }
            set
            {
                this._Marga = value;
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

        /// <summary>
        /// Like every setter here, this one stores the string unchanged, null included.
        /// </summary>
        [Column(Name = "nmgrouppiut", DataType = "String")]
        public string nmgrouppiut
        {
            get
            {
                return this._nmgrouppiut;
            }
            set
            {
                this._nmgrouppiut = value;
            }
        }

        #endregion
    }
}
