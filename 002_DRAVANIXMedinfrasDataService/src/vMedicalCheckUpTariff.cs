/*
 * Holds one row of the vMedicalCheckUpTariff view as a serializable object. The row carries a
 * tariff book (number, subject, description, applied date), a package item with its own unit price
 * and an IsAccumulative flag, a service item with its unit price, and audit stamps. Each property
 * only reads or writes its private backing field. The Table and Column attributes give the view
 * name and each column name with a DataType string for DRAVANIX.Data.Core.Dal. No code here
 * checks, converts or computes a value, so whatever is set is returned unchanged.
 */
using System;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] lets the runtime serializers copy every private field below. Renaming or
    /// retyping a field therefore changes the serialized shape of the object.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vMedicalCheckUpTariff")]
    public class vMedicalCheckUpTariff
    {
        /// <summary>
        /// Nothing initialises these fields. Strings start as null, and the DateTime, decimal and
        /// bool fields start at 01/01/0001, 0 and false until a setter runs.
        /// </summary>
        private string _ServiceTariffBookNo;
        private string _ServiceTariffBookSubject;
        private string _Description;
        private DateTime _AppliedDate;
        /// <summary>
        /// AppliedDateText is kept apart from AppliedDate, and setting one never updates the other.
        /// Both must come from the same row for them to agree.
        /// </summary>
        private string _AppliedDateText;
        private string _PackageItemCode;
        private string _PackageItemName;
        /// <summary>
        /// PackageUnitPrice and UnitPrice are independent decimals. No property here adds, compares
        /// or accumulates them, whatever IsAccumulative holds.
        /// </summary>
        private decimal _PackageUnitPrice;
        private bool _IsAccumulative;
        private string _ServiceItemCode;
        private string _ServiceItemName;
        private decimal _UnitPrice;
        private DateTime _CreatedDate;
        private string _CreatedBy;
        private DateTime _UpdatedDate;
        private string _UpdatedBy;

        /// <summary>
        /// Each Column attribute repeats the property name as Name and gives a DataType text
        /// matching the C# type (String, DateTime, Decimal, Boolean). Renaming a property without
        /// its Name, or changing its type without its DataType, makes the two disagree.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ServiceTariffBookNo", DataType = "String")]
        public string ServiceTariffBookNo
        {
            get { return _ServiceTariffBookNo; }
            set { _ServiceTariffBookNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ServiceTariffBookSubject", DataType = "String")]
        public string ServiceTariffBookSubject
        {
            get { return _ServiceTariffBookSubject; }
            set { _ServiceTariffBookSubject = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Description", DataType = "String")]
        public string Description
        {
            get { return _Description; }
            set { _Description = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AppliedDate", DataType = "DateTime")]
        public DateTime AppliedDate
        {
            get { return _AppliedDate; }
            set { _AppliedDate = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AppliedDateText", DataType = "String")]
        public string AppliedDateText
        {
            get { return _AppliedDateText; }
            set { _AppliedDateText = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageItemCode", DataType = "String")]
        public string PackageItemCode
        {
            get { return _PackageItemCode; }
            set { _PackageItemCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageItemName", DataType = "String")]
        public string PackageItemName
        {
            get { return _PackageItemName; }
            set { _PackageItemName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PackageUnitPrice", DataType = "Decimal")]
        public decimal PackageUnitPrice
        {
            get { return _PackageUnitPrice; }
            set { _PackageUnitPrice = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsAccumulative", DataType = "Boolean")]
        public bool IsAccumulative
        {
            get { return _IsAccumulative; }
            set { _IsAccumulative = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ServiceItemCode", DataType = "String")]
        public string ServiceItemCode
        {
            get { return _ServiceItemCode; }
            set { _ServiceItemCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ServiceItemName", DataType = "String")]
        public string ServiceItemName
        {
            get { return _ServiceItemName; }
            set { _ServiceItemName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "UnitPrice", DataType = "Decimal")]
        public decimal UnitPrice
        {
            get { return _UnitPrice; }
            set { _UnitPrice = value; }
        }
        /// <summary>
        /// The four audit properties are plain setters as well. Nothing here stamps them with a
        /// current time or user, so they hold only what the caller or loader puts in.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreatedDate", DataType = "DateTime")]
        public DateTime CreatedDate
        {
            get { return _CreatedDate; }
            set { _CreatedDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreatedBy", DataType = "String")]
        public string CreatedBy
        {
            get { return _CreatedBy; }
            set { _CreatedBy = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "UpdatedDate", DataType = "DateTime")]
        public DateTime UpdatedDate
        {
            get { return _UpdatedDate; }
            set { _UpdatedDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "UpdatedBy", DataType = "String")]
        public string UpdatedBy
        {
            get { return _UpdatedBy; }
            set { _UpdatedBy = value; }
        }
    }
}
