/*
 * Holds one row of the vFinanceARNonOperation view as a plain data object. The class-level Table
 * attribute names the source, and every public property wraps a private backing field under a
 * Column attribute that gives its column name and a DataType string. The properties only store and
 * return values. There is no validation, no derived value and no required call order, so
 * properties may be read and set in any mix, and each one reads its type's default until it is
 * set. The columns cover AR and invoice numbers and dates, instance, bank and account details,
 * amounts, and hospital contact fields.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] lets field-based formatters such as BinaryFormatter write all 28 private
    /// fields by name, so renaming, removing or retyping a field changes the serialized form.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceARNonOperation")]
    public class vFinanceARNonOperation
    {
        #region Model Structure
        /// <summary>
        /// The backing fields have no initializers. String fields start as null, DateTime fields as
        /// DateTime.MinValue, and the int and decimal fields as 0, and the getters return these
        /// defaults for any column never assigned.
        /// </summary>
        private string _ARNo;
        private DateTime _ARDate;
        private string _InvoiceNo;
        private DateTime _InvoiceDate;
        /// <summary>
        /// InvoiceDue is stored as an int, matching the Int32 DataType on its property, so it holds
        /// whole numbers only.
        /// </summary>
        private int _InvoiceDue;
        private string _InvoiceCode;
        private string _InvoiceName;
        private string _BankCode;
        private string _InstanceCode;
        private string _InstanceName;
        private string _InstanceCodeHD;
        private string _InstanceNameHD;
        private string _InstanceAddress;
        private string _InstanceAddress2;
        private string _InstanceCP;
        private string _InstanceCP2;
        private string _BankName;
        private string _AccountNo;
        private decimal _TotalAR;
        /// <summary>
        /// Discount is an int while TotalAR is a decimal, so a fractional discount cannot be held
        /// here; for example, 2.5m passed through an explicit int cast becomes 2.
        /// </summary>
        private int _Discount;
        private string _Descriptions;
        private string _kdadm;
        private string _usrupdate;
        private string _username;
        private string _HospitalCity;
        private string _Email;
        private string _HospitalPhone;
        private string _HospitalFax;

        /// <summary>
        /// Each Column attribute repeats the property name as Name and spells the CLR type as
        /// DataType (String, DateTime, Int32 or Decimal). Every property in this class keeps the
        /// two in agreement, so when a property's type changes, its DataType string must change
        /// with it.
        /// </summary>
        [Column(Name = "ARNo", DataType = "String")]
        public string ARNo
        {
            get { return _ARNo; }
            // Setters store the value exactly as given, so null, empty or whitespace-only strings
            // are kept without trimming or checks.
            set { _ARNo = value; }
        }

        [Column(Name = "ARDate", DataType = "DateTime")]
        public DateTime ARDate
        {
            get { return _ARDate; }
            set { _ARDate = value; }
        }

        [Column(Name = "InvoiceNo", DataType = "String")]
        public string InvoiceNo
        {
            get { return _InvoiceNo; }
            set { _InvoiceNo = value; }
        }

        [Column(Name = "InvoiceDate", DataType = "DateTime")]
        public DateTime InvoiceDate
        {
            get { return _InvoiceDate; }
            set { _InvoiceDate = value; }
        }

        [Column(Name = "InvoiceDue", DataType = "Int32")]
        public int InvoiceDue
        {
            get { return _InvoiceDue; }
            set { _InvoiceDue = value; }
        }

        [Column(Name = "InvoiceCode", DataType = "String")]
        public string InvoiceCode
        {
            get { return _InvoiceCode; }
            set { _InvoiceCode = value; }
        }

        [Column(Name = "InvoiceName", DataType = "String")]
        public string InvoiceName
        {
            get { return _InvoiceName; }
            set { _InvoiceName = value; }
        }

        [Column(Name = "BankCode", DataType = "String")]
        public string BankCode
        {
            get { return _BankCode; }
            set { _BankCode = value; }
        }

        [Column(Name = "InstanceCode", DataType = "String")]
        public string InstanceCode
        {
            get { return _InstanceCode; }
            set { _InstanceCode = value; }
        }

        [Column(Name = "InstanceName", DataType = "String")]
        public string InstanceName
        {
            get { return _InstanceName; }
            set { _InstanceName = value; }
        }

        [Column(Name = "InstanceCodeHD", DataType = "String")]
        public string InstanceCodeHD
        {
            get { return _InstanceCodeHD; }
            set { _InstanceCodeHD = value; }
        }

        [Column(Name = "InstanceNameHD", DataType = "String")]
        public string InstanceNameHD
        {
            get { return _InstanceNameHD; }
            set { _InstanceNameHD = value; }
        }

        [Column(Name = "InstanceAddress", DataType = "String")]
        public string InstanceAddress
        {
            get { return _InstanceAddress; }
            set { _InstanceAddress = value; }
        }

        [Column(Name = "InstanceAddress2", DataType = "String")]
        public string InstanceAddress2
        {
            get { return _InstanceAddress2; }
            set { _InstanceAddress2 = value; }
        }

        [Column(Name = "InstanceCP", DataType = "String")]
        public string InstanceCP
        {
            get { return _InstanceCP; }
            set { _InstanceCP = value; }
        }

        [Column(Name = "InstanceCP2", DataType = "String")]
        public string InstanceCP2
        {
            get { return _InstanceCP2; }
            set { _InstanceCP2 = value; }
        }

        [Column(Name = "BankName", DataType = "String")]
        public string BankName
        {
            get { return _BankName; }
            set { _BankName = value; }
        }

        [Column(Name = "AccountNo", DataType = "String")]
        public string AccountNo
        {
            get { return _AccountNo; }
            set { _AccountNo = value; }
        }

        /// <summary>
        /// TotalAR uses decimal, so amounts keep exact decimal fractions such as 1250.75 rather
        /// than binary floating-point approximations.
        /// </summary>
        [Column(Name = "TotalAR", DataType = "Decimal")]
        public decimal TotalAR
        {
            get { return _TotalAR; }
            set { _TotalAR = value; }
        }

        [Column(Name = "Discount", DataType = "Int32")]
        public int Discount
        {
            get { return _Discount; }
            set { _Discount = value; }
        }

        [Column(Name = "Descriptions", DataType = "String")]
        public string Descriptions
        {
            get { return _Descriptions; }
            set { _Descriptions = value; }
        }

        /// <summary>
        /// kdadm, usrupdate and username keep lowercase column names; their Name strings must stay
        /// spelled exactly as written here, even if the C# property is renamed.
        /// </summary>
        [Column(Name = "kdadm", DataType = "String")]
        public string kdadm
        {
            get { return _kdadm; }
            set { _kdadm = value; }
        }

        [Column(Name = "usrupdate", DataType = "String")]
        public string usrupdate
        {
            get { return _usrupdate; }
            set { _usrupdate = value; }
        }

        [Column(Name = "username", DataType = "String")]
        public string username
        {
            get { return _username; }
            set { _username = value; }
        }

        [Column(Name = "HospitalCity", DataType = "String")]
        public string HospitalCity
        {
            get { return _HospitalCity; }
            set { _HospitalCity = value; }
        }

        [Column(Name = "Email", DataType = "String")]
        public string Email
        {
            get { return _Email; }
            set { _Email = value; }
        }

        [Column(Name = "HospitalPhone", DataType = "String")]
        public string HospitalPhone
        {
            get { return _HospitalPhone; }
            set { _HospitalPhone = value; }
        }

        [Column(Name = "HospitalFax", DataType = "String")]
        public string HospitalFax
        {
            get { return _HospitalFax; }
            set { _HospitalFax = value; }
        }
        #endregion
    }
}
