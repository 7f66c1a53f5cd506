/*
 * Represents one row of the vGeneralLedgerSubAccountValue table: a period given as Year and Month,
 * an account with its IsDebetCredit marker and record group, a sub ledger, and the begin balance,
 * debit and credit mutations and ending balance for it. Table and Column attributes map each
 * property to a same-named column with a DataType label, and the properties are plain get/set
 * pairs.
 */
using System;
using System.Data.Common;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vGeneralLedgerSubAccountValue")]
    public class vGeneralLedgerSubAccountValue
    {
        #region Private Members

		/// <summary>
		/// Year and Month are strings, not numbers, so any comparison or sort on them is textual.
		/// </summary>
		private string _Year;
		private string _Month;
		private string _AccountNo;
		private string _AccountName;
		private string _IsDebetCredit;
		/// <summary>
		/// AccountRecordGroup is a short, matched by the Int16 DataType on its Column attribute, so
		/// it holds only values from -32768 to 32767.
		/// </summary>
		private short _AccountRecordGroup;
		private string _SubLedgerCode;
		private string _SubLedgerName;
		/// <summary>
		/// The four balance figures are stored independently and EndingBalance is not computed
		/// here: with BeginBalance 100, DebetMutation 30 and CreditMutation 10, EndingBalance still
		/// reads whatever was assigned, or zero if nothing was.
		/// </summary>
		private decimal _BeginBalance;
		private decimal _DebetMutation;
		private decimal _CreditMutation;
		private decimal _EndingBalance;

        #endregion
		#region Public Properties

        [Column(Name = "Year", DataType = "String")]
		public string Year
		{
			get { return _Year; }
			set { _Year = value; }
		}
		
        [Column(Name = "Month", DataType = "String")]
		public string Month
		{
			get { return _Month; }
			set { _Month = value; }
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
		
        [Column(Name = "IsDebetCredit", DataType = "String")]
		public string IsDebetCredit
		{
			get { return _IsDebetCredit; }
			set { _IsDebetCredit = value; }
		}
		
        [Column(Name = "AccountRecordGroup", DataType = "Int16")]
		public short AccountRecordGroup
		{
			get { return _AccountRecordGroup; }
			set { _AccountRecordGroup = value; }
		}
		
        [Column(Name = "SubLedgerCode", DataType = "String")]
		public string SubLedgerCode
		{
			get { return _SubLedgerCode; }
			set { _SubLedgerCode = value; }
		}
		
        [Column(Name = "SubLedgerName", DataType = "String")]
		public string SubLedgerName
		{
			get { return _SubLedgerName; }
			set { _SubLedgerName = value; }
		}
		
        [Column(Name = "BeginBalance", DataType = "Decimal")]
		public decimal BeginBalance
		{
			get { return _BeginBalance; }
			set { _BeginBalance = value; }
		}
		
        [Column(Name = "DebetMutation", DataType = "Decimal")]
		public decimal DebetMutation
		{
			get { return _DebetMutation; }
			set { _DebetMutation = value; }
		}
		
        [Column(Name = "CreditMutation", DataType = "Decimal")]
		public decimal CreditMutation
		{
			get { return _CreditMutation; }
			set { _CreditMutation = value; }
		}
		
        [Column(Name = "EndingBalance", DataType = "Decimal")]
		public decimal EndingBalance
		{
			get { return _EndingBalance; }
			set { _EndingBalance = value; }
		}
		#endregion
    }
}
