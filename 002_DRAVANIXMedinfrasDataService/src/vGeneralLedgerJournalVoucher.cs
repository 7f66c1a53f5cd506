/*
 * Carries one row of the vGeneralLedgerJournalVoucher table: a voucher's journal code, transaction
 * number and date, HD and DT counters and journal names, the account with its IsDebetCredit
 * marker, debit, credit and total amounts, a sub ledger code and the user's ID and name. Table and
 * Column attributes map each property to a same-named column with a DataType label. All properties
 * are plain get/set pairs over private fields.
 */
using System;
using System.Data.Common;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vGeneralLedgerJournalVoucher")]
    public class vGeneralLedgerJournalVoucher
    {
        #region Private Members

		private string _JournalCode;
		private string _TransactionNo;
		/// <summary>
		/// VoucherDate cannot be null; an unassigned value is DateTime.MinValue.
		/// </summary>
		private DateTime _VoucherDate;
		/// <summary>
		/// CounterHD and CounterDT are decimals that start at zero, and no numbering happens in
		/// this class.
		/// </summary>
		private decimal _CounterHD;
		private decimal _CounterDT;
		private string _JournalNameHD;
		private string _AccountNo;
		private string _AccountName;
		private string _JournalNameDT;
		/// <summary>
		/// IsDebetCredit is held as a string rather than a bool, so any text value passes through
		/// unchecked.
		/// </summary>
		private string _IsDebetCredit;
		private decimal _Debet;
		private decimal _Credit;
		/// <summary>
		/// Total is stored on its own and is never computed here from Debet or Credit, so the three
		/// agree only as far as the assigned values do.
		/// </summary>
		private decimal _Total;
		private string _SubLedgerCode;
		/// <summary>
		/// UserID and UserName are independent strings; setting one does not look up or change the
		/// other.
		/// </summary>
		private string _UserID;
		private string _UserName;

        #endregion
		#region Public Properties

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
		
        [Column(Name = "CounterHD", DataType = "Decimal")]
		public decimal CounterHD
		{
			get { return _CounterHD; }
			set { _CounterHD = value; }
		}
		
        [Column(Name = "CounterDT", DataType = "Decimal")]
		public decimal CounterDT
		{
			get { return _CounterDT; }
			set { _CounterDT = value; }
		}
		
        [Column(Name = "JournalNameHD", DataType = "String")]
		public string JournalNameHD
		{
			get { return _JournalNameHD; }
			set { _JournalNameHD = value; }
		}
		
        [Column(Name = "AccountNo", DataType = "String")]
		public string AccountNo
		{
			get { return _AccountNo; }
			set { _AccountNo = value; }
		}
		
        [Column(Name = "AccountName", DataType = "String")]
		public string AccountName
		{
			get { return _AccountName; }
			set { _AccountName = value; }
		}
		
        [Column(Name = "JournalNameDT", DataType = "String")]
		public string JournalNameDT
		{
			get { return _JournalNameDT; }
			set { _JournalNameDT = value; }
		}
		
        [Column(Name = "IsDebetCredit", DataType = "String")]
		public string IsDebetCredit
		{
			get { return _IsDebetCredit; }
			set { _IsDebetCredit = value; }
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
		
        [Column(Name = "Total", DataType = "Decimal")]
		public decimal Total
		{
			get { return _Total; }
			set { _Total = value; }
		}
		
        [Column(Name = "SubLedgerCode", DataType = "String")]
		public string SubLedgerCode
		{
			get { return _SubLedgerCode; }
			set { _SubLedgerCode = value; }
		}
		
        [Column(Name = "UserID", DataType = "String")]
		public string UserID
		{
			get { return _UserID; }
			set { _UserID = value; }
		}
		
        [Column(Name = "UserName", DataType = "String")]
		public string UserName
		{
			get { return _UserName; }
			set { _UserName = value; }
		}
		#endregion
    }
}
