/*
 * Carries the values of one record from the source that the Table attribute names
 * vFinanceARDueDate. It has thirteen private fields, each read and written through a public
 * property whose Column attribute repeats the property name and gives its type as text. Getters
 * return the field and setters store the value unchanged, so members share no state and the order
 * of property calls does not matter.
 */
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service

{
    /// <summary>
    /// Serializable makes formatter-based serialization copy the private fields by their names, so
    /// renaming a field such as _TotalAR changes what gets written and older serialized data no
    /// longer lines up with it.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceARDueDate")]
    public class vFinanceARDueDate

    {
        #region Variable Members

        /// <summary>
        /// A new instance starts with null strings, DateTime.MinValue (0001-01-01 00:00:00) in each
        /// date and 0m in each total, so an unset date can only be told apart by comparing it with
        /// MinValue.
        /// </summary>
        private string _Urutan;
        private string _NamaUrutan;
        private string _ARno;
        private DateTime _ARDate;
        private string _InvoiceNo;
        private DateTime _InvoiceDate;
        /// <summary>
        /// ARDueDate is stored on its own, and nothing here derives it from ARDate or InvoiceDate
        /// or checks their order.
        /// </summary>
        private DateTime _ARDueDate;
        private string _InstanceCode;
        private string _InstanceName;
        /// <summary>
        /// The four decimal totals are independent. Setting TotalPembayaran to 500, for example,
        /// leaves TotalAR unchanged, so any remaining balance has to be worked out by the caller.
        /// </summary>
        private decimal _TotalAR;
        private decimal _TotalDiskon;
        private decimal _TotalWriteOff;
        private decimal _TotalPembayaran;

        #endregion

        #region Public Properties

        /// <summary>
        /// Each DataType string matches the CLR name of the property's type (String, DateTime,
        /// Decimal), so a change to a property's type needs the same change here to keep the two
        /// alike.
        /// </summary>
        [Column(Name = "Urutan", DataType = "String")]
        public string Urutan
        {
            get
            {
                return this._Urutan;
            }
            set
            {
                this._Urutan = value;
            }
        }

        [Column(Name = "NamaUrutan", DataType = "String")]
        public string NamaUrutan
        {
            get
            {
                return this._NamaUrutan;
            }
            set
            {
                this._NamaUrutan = value;
            }
        }

        /// <summary>
        /// The name ARno ends in a lowercase o in both the property and its Column Name. Because C#
        /// names are case-sensitive, code written against ARNo in the sibling classes will not
        /// compile against this one.
        /// </summary>
        [Column(Name = "ARno", DataType = "String")]
        public string ARno
        {
            get
            {
                return this._ARno;
            }
            set
            {
                this._ARno = value;
            }
        }

        [Column(Name = "ARDate", DataType = "DateTime")]
        public DateTime ARDate
        {
            get
            {
                return this._ARDate;
            }
            set
            {
                this._ARDate = value;
            }
        }

        [Column(Name = "InvoiceNo", DataType = "String")]
        public string InvoiceNo
        {
            get
            {
                return this._InvoiceNo;
            }
            set
            {
                this._InvoiceNo = value;
            }
        }

        [Column(Name = "InvoiceDate", DataType = "DateTime")]
        public DateTime InvoiceDate
        {
            get
            {
                return this._InvoiceDate;
            }
            set
            {
                this._InvoiceDate = value;
            }
        }

        [Column(Name = "ARDueDate", DataType = "DateTime")]
        public DateTime ARDueDate
        {
            get
            {
                return this._ARDueDate;
            }
            set
            {
                this._ARDueDate = value;
            }
        }

        [Column(Name = "InstanceCode", DataType = "String")]
        public string InstanceCode
        {
            get
            {
                return this._InstanceCode;
            }
            set
            {
                this._InstanceCode = value;
            }
        }

        [Column(Name = "InstanceName", DataType = "String")]
        public string InstanceName
        {
            get
            {
                return this._InstanceName;
            }
            set
            {
                this._InstanceName = value;
            }
        }

        [Column(Name = "TotalAR", DataType = "Decimal")]
        public decimal TotalAR
        {
            get
            {
                return this._TotalAR;
            }
            set
            {
                this._TotalAR = value;
            }
        }

        [Column(Name = "TotalDiskon", DataType = "Decimal")]
        public decimal TotalDiskon
        {
            get
            {
                return this._TotalDiskon;
            }
            set
            {
                this._TotalDiskon = value;
            }
        }

        [Column(Name = "TotalWriteOff", DataType = "Decimal")]
        public decimal TotalWriteOff
        {
            get
            {
                return this._TotalWriteOff;
            }
            set
            {
                this._TotalWriteOff = value;
            }
        }

        [Column(Name = "TotalPembayaran", DataType = "Decimal")]
        public decimal TotalPembayaran
        {
            get
            {
                return this._TotalPembayaran;
            }
            set
            {
                this._TotalPembayaran = value;
            }
        }

        #endregion
    }
}
