/*
 * Carries one row of the vGeneralLedgerSubAccountValueDetail table: a journal line with its header
 * counter, journal code, transaction number, voucher and entry dates, descriptions, posting,
 * verification and edit flags, account, debit and credit amounts, sub ledger and document codes,
 * plus the account, group and sub ledger names. Table and Column attributes pair each property
 * with a same-named column and a DataType label. Each property is a plain get/set over its private
 * field, so flags and dates are stored exactly as assigned.
 */
using System;
using System.Data.Common;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vGeneralLedgerSubAccountValueDetail")]
    public class vGeneralLedgerSubAccountValueDetail
    {
        #region Private Members

		private decimal _CounterHeader;
		private string _JournalCode;
		private string _TransactionNo;
		/// <summary>
		/// VoucherDate, EntryDate and EditedDate are non-nullable DateTime values; any left unset
		/// reads as DateTime.MinValue, so an unassigned date cannot be told apart from that value.
		/// </summary>
		private DateTime _VoucherDate;
		private string _Descriptions;
		/// <summary>
		/// isposting, like IsVerified and IsEdited, is a non-nullable bool that reads false when
		/// unset.
		/// </summary>
		private bool _isposting;
		private string _JournalType;
		/// <summary>
		/// DueDate is a decimal property with a Decimal column type, and it starts at zero.
		/// </summary>
		private decimal _DueDate;
		private DateTime _EntryDate;
		private decimal _Counter;
		private string _AccountNo;
		private string _DescriptionHeader;
		/// <summary>
		/// Debet and Credit start at zero and are stored separately; nothing here balances them or
		/// clears one when the other is set.
		/// </summary>
		private decimal _Debet;
		private decimal _Credit;
		private string _SubLedgerCode;
		private string _DocumentCode;
		private bool _IsVerified;
		/// <summary>
		/// IsEdited and EditedDate are independent; setting IsEdited does not stamp EditedDate.
		/// </summary>
		private bool _IsEdited;
		private DateTime _EditedDate;
		private string _AccountName;
		/// <summary>
		/// GroupCode, SubLedgerName and GroupName sit alongside SubLedgerCode as separate strings,
		/// and none of them is looked up from the codes here.
		/// </summary>
		private string _GroupCode;
		private string _SubLedgerName;
		private string _GroupName;

        #endregion
		#region Public Properties

        /// <summary>
        /// CounterHeader and Counter are decimals with Decimal column types, so they start at zero,
        /// and no numbering happens in this class.
        /// </summary>
        [Column(Name = "CounterHeader", DataType = "Decimal")]
		public decimal CounterHeader
		{
			get { return _CounterHeader; }
			set { _CounterHeader = value; }
		}
		
        [Column(Name = "JournalCode", DataType = "String")]
		public string JournalCode
		{
			get { return _JournalCode; }
			set { _JournalCode = value; }
		}
		
        [Column(Name = "TransactionNo", DataType = "String")]
		public string TransactionNo
		{
			get { return _TransactionNo; }
			set { _TransactionNo = value; }
		}
		
        [Column(Name = "VoucherDate", DataType = "DateTime")]
		public DateTime VoucherDate
		{
			get { return _VoucherDate; }
			set { _VoucherDate = value; }
		}
		
        [Column(Name = "Descriptions", DataType = "String")]
		public string Descriptions
		{
			get { return _Descriptions; }
			set { _Descriptions = value; }
		}
		
        [Column(Name = "isposting", DataType = "Boolean")]
		public bool isposting
		{
			get { return _isposting; }
			set { _isposting = value; }
		}
		
        [Column(Name = "JournalType", DataType = "String")]
		public string JournalType
		{
			get { return _JournalType; }
			set { _JournalType = value; }
		}
		
        [Column(Name = "DueDate", DataType = "Decimal")]
		public decimal DueDate
		{
			get { return _DueDate; }
			set { _DueDate = value; }
		}
		
        [Column(Name = "EntryDate", DataType = "DateTime")]
		public DateTime EntryDate
		{
			get { return _EntryDate; }
			set { _EntryDate = value; }
		}
		
        [Column(Name = "Counter", DataType = "Decimal")]
		public decimal Counter
		{
			get { return _Counter; }
			set { _Counter = value; }
		}
		
        [Column(Name = "AccountNo", DataType = "String")]
		public string AccountNo
		{
			get { return _AccountNo; }
			set { _AccountNo = value; }
		}
		
        [Column(Name = "DescriptionHeader", DataType = "String")]
		public string DescriptionHeader
		{
			get { return _DescriptionHeader; }
			set { _DescriptionHeader = value; }
		}
		
        [Column(Name = "Debet", DataType = "Decimal")]
		public decimal Debet
		{
			get { return _Debet; }
			set { _Debet = value; }
		}
		
        [Column(Name = "Credit", DataType = "Decimal")]
		public decimal Credit
		{
			get { return _Credit; }
			set { _Credit = value; }
		}
		
        [Column(Name = "SubLedgerCode", DataType = "String")]
		public string SubLedgerCode
		{
			get { return _SubLedgerCode; }
			set { _SubLedgerCode = value; }
		}
		
        [Column(Name = "DocumentCode", DataType = "String")]
		public string DocumentCode
		{
			get { return _DocumentCode; }
			set { _DocumentCode = value; }
		}
		
        [Column(Name = "IsVerified", DataType = "Boolean")]
		public bool IsVerified
		{
			get { return _IsVerified; }
			set { _IsVerified = value; }
		}
		
        [Column(Name = "IsEdited", DataType = "Boolean")]
		public bool IsEdited
		{
			get { return _IsEdited; }
			set { _IsEdited = value; }
		}
		
        [Column(Name = "EditedDate", DataType = "DateTime")]
		public DateTime EditedDate
		{
			get { return _EditedDate; }
			set { _EditedDate = value; }
		}
		
        [Column(Name = "AccountName", DataType = "String")]
		public string AccountName
		{
			get { return _AccountName; }
			set { _AccountName = value; }
		}
		
        [Column(Name = "GroupCode", DataType = "String")]
		public string GroupCode
		{
			get { return _GroupCode; }
			set { _GroupCode = value; }
		}
		
        [Column(Name = "SubLedgerName", DataType = "String")]
		public string SubLedgerName
		{
			get { return _SubLedgerName; }
			set { _SubLedgerName = value; }
		}
		
        [Column(Name = "GroupName", DataType = "String")]
		public string GroupName
		{
			get { return _GroupName; }
			set { _GroupName = value; }
		}
		#endregion
    }
}
