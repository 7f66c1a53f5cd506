/*
 * Holds one row of the vPharmacyCreditNote database view. A row holds a credit note number, the
 * purchase return number it carries, dates, supplier, value, VAT amount, voucher number, remark
 * and approval flag. The Table and Column attributes name the view and its columns, and each
 * property is a plain get/set over a private field with no computed members.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vPharmacyCreditNote")]
    public class vPharmacyCreditNote
    {
        #region Private members
        private string _CreditNoteNo;
        /// <summary>
        /// Same column name as PurchaseReturnNo in vPharmacyDirectPurchaseReturn, so rows of the
        /// two views can be matched on this value.
        /// </summary>
        private string _PurchaseReturnNo;
        private DateTime _CreditNoteDate;
        /// <summary>
        /// Text form kept as a separate column. It is not derived from _CreditNoteDate, so the two
        /// change independently.
        /// </summary>
        private string _CreditNoteDateText;
        private string _SupplierCode;
        private string _SupplierName;
        /// <summary>
        /// Monetary values here are double, not decimal as in the consignment views. Arithmetic on
        /// them is binary floating point and can show small rounding differences.
        /// </summary>
        private double _CreditNoteValue;
        /// <summary>
        /// Carried as a stored amount; this class does not compute tax from a percentage.
        /// </summary>
        private double _VATAmount;
        private string _VoucherNo;
        private string _Remark;
        private bool _IsApproved;
        #endregion

        #region Public property
        [ColumnAttribute(Name = "CreditNoteNo", DataType = "String")]
        public string CreditNoteNo
        {
            get { return _CreditNoteNo; }
            set { _CreditNoteNo = value; }
        }

        [ColumnAttribute(Name = "PurchaseReturnNo", DataType = "String")]
        public string PurchaseReturnNo
        {
            get { return _PurchaseReturnNo; }
            set { _PurchaseReturnNo = value; }
        }

        [ColumnAttribute(Name = "CreditNoteDate", DataType = "DateTime")]
        public DateTime CreditNoteDate
        {
            get { return _CreditNoteDate; }
            set { _CreditNoteDate = value; }
        }

        [ColumnAttribute(Name = "CreditNoteDateText", DataType = "String")]
        public string CreditNoteDateText
        {
            get { return _CreditNoteDateText; }
            set { _CreditNoteDateText = value; }
        }

        [ColumnAttribute(Name = "SupplierCode", DataType = "String")]
        public string SupplierCode
        {
            get { return _SupplierCode; }
            set { _SupplierCode = value; }
        }

        [ColumnAttribute(Name = "SupplierName", DataType = "String")]
        public string SupplierName
        {
            get { return _SupplierName; }
            set { _SupplierName = value; }
        }

        [ColumnAttribute(Name = "CreditNoteValue", DataType = "Double")]
        public double CreditNoteValue
        {
            get { return _CreditNoteValue; }
            set { _CreditNoteValue = value; }
        }

        [ColumnAttribute(Name = "VATAmount", DataType = "Double")]
        public double VATAmount
        {
            get { return _VATAmount; }
            set { _VATAmount = value; }
        }


        [ColumnAttribute(Name = "VoucherNo", DataType = "String")]
        public string VoucherNo
        {
            get { return _VoucherNo; }
            set { _VoucherNo = value; }
        }

        [ColumnAttribute(Name = "Remark", DataType = "String")]
        public string Remark
        {
            get { return _Remark; }
            set { _Remark = value; }
        }

        [ColumnAttribute(Name = "IsApproved", DataType = "Boolean")]
        public bool IsApproved
        {
            get { return _IsApproved; }
            set { _IsApproved = value; }
        }
        #endregion
    }
}
