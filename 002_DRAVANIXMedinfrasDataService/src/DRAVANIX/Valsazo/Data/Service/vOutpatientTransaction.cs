/*
 * Holds one row of the vOutpatientTransaction view as a plain property bag. Each private field
 * backs one public property, and each property's ColumnAttribute gives the column name and its
 * data type. The class adds no logic of its own: values are only stored and returned. It inherits
 * the members of vRegistrationRJ, so one instance carries both those and the transaction columns.
 * Until a value is assigned, strings are null, numbers are zero and DateTime fields are
 * DateTime.MinValue. The Serializable attribute lets instances go through .NET serialization,
 * which all these field types support.
 */
using System;

namespace DRAVANIX.Valsazo.Data.Service
{
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vOutpatientTransaction")]
    public class vOutpatientTransaction : vRegistrationRJ
    {
        #region Private Members, property prototype: TABLE COLUMN NAME
        /// <summary>
        /// Field names follow the column names with a leading underscore. Nothing links a field's
        /// CLR type to the DataType text in its property's attribute, so a type change must be made
        /// in both places by hand.
        /// </summary>
        private int _DisplayOrder;
        private string _TransactionType;
        private string _TransactionNo;
        /// <summary>
        /// Date and time are held apart: TransactionDate is a DateTime while TransactionTime is a
        /// string. Nothing here combines them or checks one against the other.
        /// </summary>
        private DateTime _TransactionDate;
        private string _TransactionTime;
        private string _TransactionPhysician;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// ItemQty is a double rather than a decimal, so quantities may be fractional and carry
        /// binary floating-point rounding.
        /// </summary>
        private double _ItemQty;
        private string _ItemUnit;
        /// <summary>
        /// The tariff, deductible and discount groups each have four numbered slots. Slot 1 of
        /// CompTrf and of Discount is double, while slots 2 to 4 are decimal. C# has no implicit
        /// conversion between double and decimal, so an expression such as CompTrf1 + CompTrf2 does
        /// not compile without a cast or Convert call on one side.
        /// </summary>
        private double _CompTrf1;
        private decimal _CompTrf2;
        private decimal _CompTrf3;
        private decimal _CompTrf4;
        private decimal _Deductible1;
        private decimal _Deductible2;
        private decimal _Deductible3;
        private decimal _Deductible4;
        private double _Discount1;
        private decimal _Discount2;
        private decimal _Discount3;
        private decimal _Discount4;
        /// <summary>
        /// BasePrice1 to BasePrice4 are all decimal, so unlike the first tariff and discount slots
        /// they can be added or compared with each other directly.
        /// </summary>
        private decimal _BasePrice1;
        private decimal _BasePrice2;
        private decimal _BasePrice3;
        private decimal _BasePrice4;
        /// <summary>
        /// Cito and complication charges each have an amount, a discount amount and a deduction
        /// amount, stored separately. The class never computes a net value from the three.
        /// </summary>
        private decimal _CitoAmount;
        private decimal _CitoDiscAmount;
        private decimal _CitoDeductAmount;
        private decimal _ComplicationAmount;
        private decimal _ComplicationDiscAmount;
        private decimal _ComplicationDeducAmount;
        /// <summary>
        /// The two bill amounts are double, so combining them with the decimal components above
        /// also needs an explicit conversion.
        /// </summary>
        private double _PatientBillAmount;
        private double _PayerBillAmount;
        /// <summary>
        /// These three flags are int rather than bool, and nothing here limits them to particular
        /// values. A caller compares them numerically, for example IsFreeOfCharge != 0, instead of
        /// using them directly as conditions.
        /// </summary>
        private int _IsVariablePrice;
        private int _IsFreeOfCharge;
        private int _IsApproved;
        /// <summary>
        /// UpdatedDate and UpdatedBy are ordinary settable values. This class does not fill them in
        /// when any other property changes.
        /// </summary>
        private DateTime _UpdatedDate;
        private string _UpdatedBy;
        private string _MedicalDiagnostic;
        /// <summary>
        /// The three payment numbers are separate strings that stay null until set, so each slot
        /// has to be checked on its own.
        /// </summary>
        private string _PaymentNo1;
        private string _PaymentNo2;
        private string _PaymentNo3;
        #endregion

        #region Public Property
        /// <summary>
        /// The attribute's column name is spelled DIsplayOrder, with a capital I, which differs
        /// from the property name. That attribute text, not the property name, carries the column
        /// name, so keep its spelling when editing.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DIsplayOrder", DataType = "Int32")]
        public int DisplayOrder
        {
            get { return this._DisplayOrder; }
            set { this._DisplayOrder = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TransactionType", DataType = "String")]
        public string TransactionType
        {
            get { return this._TransactionType; }
            set { this._TransactionType = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TransactionNo", DataType = "String")]
        public string TransactionNo
        {
            get { return this._TransactionNo; }
            set { this._TransactionNo = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TransactionDate", DataType = "DateTime")]
        public DateTime TransactionDate
        {
            get { return this._TransactionDate; }
            set { this._TransactionDate = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TransactionTime", DataType = "String")]
        public string TransactionTime
        {
            get { return this._TransactionTime; }
            set { this._TransactionTime = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TransactionPhysician", DataType = "String")]
        public string TransactionPhysician
        {
            get { return this._TransactionPhysician; }
            set { this._TransactionPhysician = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get { return this._ItemCode; }
            set { this._ItemCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get { return this._ItemName; }
            set { this._ItemName = value; }
        }

        /// <summary>
        /// The DataType text Double matches the property's double type. If the column type changes,
        /// both must be changed together.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemQty", DataType = "Double")]
        public double ItemQty
        {
            get { return this._ItemQty; }
            set { this._ItemQty = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemUnit", DataType = "String")]
        public string ItemUnit
        {
            get { return this._ItemUnit; }
            set { this._ItemUnit = value; }
        }

        /// <summary>
        /// Declared Double here, while CompTrf2 below is Decimal. Each attribute's DataType follows
        /// its own property's CLR type rather than a common type for the group.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CompTrf1", DataType = "Double")]
        public double CompTrf1
        {
            get { return this._CompTrf1; }
            set { this._CompTrf1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CompTrf2", DataType = "Decimal")]
        public decimal CompTrf2
        {
            get { return this._CompTrf2; }
            set { this._CompTrf2 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CompTrf3", DataType = "Decimal")]
        public decimal CompTrf3
        {
            get { return this._CompTrf3; }
            set { this._CompTrf3 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CompTrf4", DataType = "Decimal")]
        public decimal CompTrf4
        {
            get { return this._CompTrf4; }
            set { this._CompTrf4 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Deductible1", DataType = "Decimal")]
        public decimal Deductible1
        {
            get { return this._Deductible1; }
            set { this._Deductible1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Deductible2", DataType = "Decimal")]
        public decimal Deductible2
        {
            get { return this._Deductible2; }
            set { this._Deductible2 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Deductible3", DataType = "Decimal")]
        public decimal Deductible3
        {
            get { return this._Deductible3; }
            set { this._Deductible3 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Deductible4", DataType = "Decimal")]
        public decimal Deductible4
        {
            get { return this._Deductible4; }
            set { this._Deductible4 = value; }
        }

        /// <summary>
        /// Discount1 differs from its siblings in the same way as CompTrf1: it is Double here,
        /// while Discount2 to Discount4 are Decimal.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Discount1", DataType = "Double")]
        public double Discount1
        {
            get { return this._Discount1; }
            set { this._Discount1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Discount2", DataType = "Decimal")]
        public decimal Discount2
        {
            get { return this._Discount2; }
            set { this._Discount2 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Discount3", DataType = "Decimal")]
        public decimal Discount3
        {
            get { return this._Discount3; }
            set { this._Discount3 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Discount4", DataType = "Decimal")]
        public decimal Discount4
        {
            get { return this._Discount4; }
            set { this._Discount4 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BasePrice1", DataType = "Decimal")]
        public decimal BasePrice1
        {
            get { return this._BasePrice1; }
            set { this._BasePrice1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BasePrice2", DataType = "Decimal")]
        public decimal BasePrice2
        {
            get { return this._BasePrice2; }
            set { this._BasePrice2 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BasePrice3", DataType = "Decimal")]
        public decimal BasePrice3
        {
            get { return this._BasePrice3; }
            set { this._BasePrice3 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BasePrice4", DataType = "Decimal")]
        public decimal BasePrice4
        {
            get { return this._BasePrice4; }
            set { this._BasePrice4 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CitoAmount", DataType = "Decimal")]
        public decimal CitoAmount
        {
            get { return this._CitoAmount; }
            set { this._CitoAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CitoDiscAmount", DataType = "Decimal")]
        public decimal CitoDiscAmount
        {
            get { return this._CitoDiscAmount; }
            set { this._CitoDiscAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CitoDeductAmount", DataType = "Decimal")]
        public decimal CitoDeductAmount
        {
            get { return this._CitoDeductAmount; }
            set { this._CitoDeductAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ComplicationAmount", DataType = "Decimal")]
        public decimal ComplicationAmount
        {
            get { return this._ComplicationAmount; }
            set { this._ComplicationAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ComplicationDiscAmount", DataType = "Decimal")]
        public decimal ComplicationDiscAmount
        {
            get { return this._ComplicationDiscAmount; }
            set { this._ComplicationDiscAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ComplicationDeducAmount", DataType = "Decimal")]
        public decimal ComplicationDeducAmount
        {
            get { return this._ComplicationDeducAmount; }
            set { this._ComplicationDeducAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PatientBillAmount", DataType = "Double")]
        public double PatientBillAmount
        {
            get { return this._PatientBillAmount; }
            set { this._PatientBillAmount = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PayerBillAmount", DataType = "Double")]
        public double PayerBillAmount
        {
            get { return this._PayerBillAmount; }
            set { this._PayerBillAmount = value; }
        }

        /// <summary>
        /// The Int32 DataType matches the int property. The value is stored exactly as given, with
        /// no conversion to or from a boolean.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsVariablePrice", DataType = "Int32")]
        public int IsVariablePrice
        {
            get { return this._IsVariablePrice; }
            set { this._IsVariablePrice = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsFreeOfCharge", DataType = "Int32")]
        public int IsFreeOfCharge
        {
            get { return this._IsFreeOfCharge; }
            set { this._IsFreeOfCharge = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsApproved", DataType = "Int32")]
        public int IsApproved
        {
            get { return this._IsApproved; }
            set { this._IsApproved = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "UpdatedDate", DataType = "DateTime")]
        public DateTime UpdatedDate
        {
            get { return this._UpdatedDate; }
            set { this._UpdatedDate = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "UpdatedBy", DataType = "String")]
        public string UpdatedBy
        {
            get { return this._UpdatedBy; }
            set { this._UpdatedBy = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "MedicalDiagnostic", DataType = "String")]
        public string MedicalDiagnostic
        {
            get { return this._MedicalDiagnostic; }
            set { this._MedicalDiagnostic = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentNo1", DataType = "String")]
        public string PaymentNo1
        {
            get { return this._PaymentNo1; }
            set { this._PaymentNo1 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentNo2", DataType = "String")]
        public string PaymentNo2
        {
            get { return this._PaymentNo2; }
            set { this._PaymentNo2 = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentNo3", DataType = "String")]
        public string PaymentNo3
        {
            get { return this._PaymentNo3; }
            set { this._PaymentNo3 = value; }
        }
        #endregion
    }
}
