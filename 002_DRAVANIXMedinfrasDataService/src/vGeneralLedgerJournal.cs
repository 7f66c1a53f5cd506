/*
 * Represents one row of the vGeneralLedgerJournal table: a dated journal line with its type,
 * journal code and names, transaction and document numbers, the account, a debit and a credit
 * amount, a sub ledger code and two counters. The Table and Column attributes pair each property
 * with a same-named column and DataType label, and each property is a plain get/set pair.
 */
using System;
using System.Data.Common;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vGeneralLedgerJournal")]
    public class vGeneralLedgerJournal
    {
        #region Private Members

		/// <summary>
		/// AccountDate is a non-nullable DateTime; left unset, it holds DateTime.MinValue.
		/// </summary>
		private DateTime _AccountDate;
		private string _JournalType;
		private string _JournalTypeName;
		private string _JournalCode;
		private string _JournalName;
		private string _JournalNameDetail;
		private string _TransactionNo;
		private string _AccountNo;
		private string _AccountName;
		/// <summary>
		/// Debet and Credit are separate decimals that start at zero; nothing here requires the two
		/// to balance or keeps only one side non-zero on a line.
		/// </summary>
		private decimal _Debet;
		private decimal _Credit;
		private string _SubLedgerCode;
		/// <summary>
		/// CounterHeader and Counter are decimal with Decimal column types, so a fractional value
		/// is kept as given; no numbering or increment happens in this class.
		/// </summary>
		private decimal _CounterHeader;
		private decimal _Counter;
		private string _DocumentNo;

        #endregion
		#region Public Properties

        [Column(Name = "AccountDate", DataType = "DateTime")]
		public DateTime AccountDate
		{
			get { return _AccountDate; }
			set { _AccountDate = value; }
		}
		
        [Column(Name = "JournalType", DataType = "String")]
		public string JournalType
		{
			get { return _JournalType; }
			set { _JournalType = value; }
		}
		
        [Column(Name = "JournalTypeName", DataType = "String")]
		public string JournalTypeName
		{
			get { return _JournalTypeName; }
			set { _JournalTypeName = value; }
		}
		
        [Column(Name = "JournalCode", DataType = "String")]
		public string JournalCode
		{
			get { return _JournalCode; }
			set { _JournalCode = value; }
		}
		
        [Column(Name = "JournalName", DataType = "String")]
		public string JournalName
		{
			get { return _JournalName; }
			set { _JournalName = value; }
		}
		
        [Column(Name = "JournalNameDetail", DataType = "String")]
		public string JournalNameDetail
		{
			get { return _JournalNameDetail; }
			set { _JournalNameDetail = value; }
		}
		
        [Column(Name = "TransactionNo", DataType = "String")]
		public string TransactionNo
		{
			get { return _TransactionNo; }
			set { _TransactionNo = value; }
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
		
        /// <summary>
        /// As in every property of this class, the DataType string names the property's .NET type,
        /// so a change to either one needs the same change to the other.
        /// </summary>
        [Column(Name = "CounterHeader", DataType = "Decimal")]
		public decimal CounterHeader
		{
			get { return _CounterHeader; }
			set { _CounterHeader = value; }
		}
		
        [Column(Name = "Counter", DataType = "Decimal")]
		public decimal Counter
		{
			get { return _Counter; }
			set { _Counter = value; }
		}
		
        [Column(Name = "DocumentNo", DataType = "String")]
		public string DocumentNo
		{
			get { return _DocumentNo; }
			set { _DocumentNo = value; }
		}
		#endregion
    }
}
