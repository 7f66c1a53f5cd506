/*
 * Represents one row of the vGeneralLedgerFixedAssetsWriteOff table: the asset, the write-off's
 * date, type, method, number and bank, three amounts, and name fields for the asset, journal, type
 * and method, plus NmBank. Table and Column attributes tie each property to a same-named column
 * with a DataType label. Every property is a plain get/set over a private field, with no
 * validation and no link between the amounts.
 */
using System;
using System.Data.Common;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vGeneralLedgerFixedAssetsWriteOff")]
    public class vGeneralLedgerFixedAssetsWriteOff
    {
        #region Private Members

		private string _AssetCode;
		/// <summary>
		/// WriteoffDate is declared as a string with a String column type, so it carries whatever
		/// text it is given and no date parsing happens here.
		/// </summary>
		private string _WriteoffDate;
		private string _WriteoffType;
		private string _WriteoffMethod;
		private string _WriteoffNo;
		private string _BankCode;
		/// <summary>
		/// DifferenceValue is stored as assigned; this class never computes it from WriteoffValue
		/// or JournalValue.
		/// </summary>
		private decimal _WriteoffValue;
		private decimal _JournalValue;
		private decimal _DifferenceValue;
		private string _Descriptions;
		/// <summary>
		/// Counter is text here, whereas the journal classes hold their counters as decimals.
		/// </summary>
		private string _Counter;
		private string _AssetName;
		private string _JournalCode;
		private string _JournalName;
		/// <summary>
		/// The name fields stand apart from the code fields: setting WriteoffType does not change
		/// WriteoffTypeName, and the same holds for WriteoffMethod and WriteoffMethodName.
		/// </summary>
		private string _WriteoffTypeName;
		private string _WriteoffMethodName;
		private string _NmBank;

        #endregion
		#region Public Properties

        [Column(Name = "AssetCode", DataType = "String")]
		public string AssetCode
		{
			get { return _AssetCode; }
			set { _AssetCode = value; }
		}
		
        [Column(Name = "WriteoffDate", DataType = "String")]
		public string WriteoffDate
		{
			get { return _WriteoffDate; }
			set { _WriteoffDate = value; }
		}
		
        [Column(Name = "WriteoffType", DataType = "String")]
		public string WriteoffType
		{
			get { return _WriteoffType; }
			set { _WriteoffType = value; }
		}
		
        [Column(Name = "WriteoffMethod", DataType = "String")]
		public string WriteoffMethod
		{
			get { return _WriteoffMethod; }
			set { _WriteoffMethod = value; }
		}
		
        [Column(Name = "WriteoffNo", DataType = "String")]
		public string WriteoffNo
		{
			get { return _WriteoffNo; }
			set { _WriteoffNo = value; }
		}
		
        [Column(Name = "BankCode", DataType = "String")]
		public string BankCode
		{
			get { return _BankCode; }
			set { _BankCode = value; }
		}
		
        /// <summary>
        /// The amount properties are non-nullable decimals that start at zero, so a row with no
        /// amount assigned cannot be told apart from one whose amount is zero.
        /// </summary>
        [Column(Name = "WriteoffValue", DataType = "Decimal")]
		public decimal WriteoffValue
		{
			get { return _WriteoffValue; }
			set { _WriteoffValue = value; }
		}
		
        [Column(Name = "JournalValue", DataType = "Decimal")]
		public decimal JournalValue
		{
			get { return _JournalValue; }
			set { _JournalValue = value; }
		}
		
        [Column(Name = "DifferenceValue", DataType = "Decimal")]
		public decimal DifferenceValue
		{
			get { return _DifferenceValue; }
			set { _DifferenceValue = value; }
		}
		
        [Column(Name = "Descriptions", DataType = "String")]
		public string Descriptions
		{
			get { return _Descriptions; }
			set { _Descriptions = value; }
		}
		
        [Column(Name = "Counter", DataType = "String")]
		public string Counter
		{
			get { return _Counter; }
			set { _Counter = value; }
		}
		
        [Column(Name = "AssetName", DataType = "String")]
		public string AssetName
		{
			get { return _AssetName; }
			set { _AssetName = value; }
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
		
        [Column(Name = "WriteoffTypeName", DataType = "String")]
		public string WriteoffTypeName
		{
			get { return _WriteoffTypeName; }
			set { _WriteoffTypeName = value; }
		}
		
        [Column(Name = "WriteoffMethodName", DataType = "String")]
		public string WriteoffMethodName
		{
			get { return _WriteoffMethodName; }
			set { _WriteoffMethodName = value; }
		}
		
        [Column(Name = "NmBank", DataType = "String")]
		public string NmBank
		{
			get { return _NmBank; }
			set { _NmBank = value; }
		}
		#endregion
    }
}
