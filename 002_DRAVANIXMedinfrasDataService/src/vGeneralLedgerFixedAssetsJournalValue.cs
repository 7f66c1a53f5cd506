/*
 * Carries one row of the vGeneralLedgerFixedAssetsJournalValue table: an asset's identity, its
 * journal, its depreciation dates and the money amounts for that asset and journal. The Table
 * attribute on the class pairs it with that table, and the Column attribute on each property pairs
 * the property with a same-named column and a DataType label for the DRAVANIX.Data.Core.Dal layer.
 * Each property is a plain get/set over its own private field, with no checks, conversion or
 * computed values, so whatever is assigned is returned unchanged.
 */
using System;
using System.Data.Common;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Serializable makes formatter-based serialization write the private fields by name, so
    /// renaming a field changes the serialized shape even when the property and column stay the
    /// same.
    /// </summary>
    [Serializable]
    [Table(Name = "vGeneralLedgerFixedAssetsJournalValue")]
    public class vGeneralLedgerFixedAssetsJournalValue
    {
        #region Private Members

		private string _AssetCode;
		private string _AssetName;
		private string _JournalCode;
		private string _JournalName;
		/// <summary>
		/// The three DateTime fields are non-nullable, so a row never assigned a date keeps
		/// DateTime.MinValue rather than null.
		/// </summary>
		private DateTime _StartDepreciationDate;
		private DateTime _EndDepreciationDate;
		private int _AssetAge;
		/// <summary>
		/// None of the amounts is derived here: EndingValue and Accumulation are stored as assigned
		/// and are never recomputed from PurchaseValue or DepreciationValue.
		/// </summary>
		private decimal _PurchaseValue;
		private DateTime _PurchaseDate;
		private decimal _DepreciationValue;
		private decimal _Accumulation;
		private decimal _EndingValue;
		private decimal _JournalValue;
		private string _Descriptions;
		private string _VendorName;
		private string _ContractNo;

        #endregion
		#region Public Properties

        /// <summary>
        /// Each Column DataType string names the .NET type of its property (String, Int32, Decimal,
        /// DateTime), so a change to one needs the same change to the other.
        /// </summary>
        [Column(Name = "AssetCode", DataType = "String")]
		public string AssetCode
		{
			get { return _AssetCode; }
			set { _AssetCode = value; }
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
		
        [Column(Name = "StartDepreciationDate", DataType = "DateTime")]
		public DateTime StartDepreciationDate
		{
			get { return _StartDepreciationDate; }
			set { _StartDepreciationDate = value; }
		}
		
        [Column(Name = "EndDepreciationDate", DataType = "DateTime")]
		public DateTime EndDepreciationDate
		{
			get { return _EndDepreciationDate; }
			set { _EndDepreciationDate = value; }
		}
		
        [Column(Name = "AssetAge", DataType = "Int32")]
		public int AssetAge
		{
			get { return _AssetAge; }
			set { _AssetAge = value; }
		}
		
        [Column(Name = "PurchaseValue", DataType = "Decimal")]
		public decimal PurchaseValue
		{
			get { return _PurchaseValue; }
			set { _PurchaseValue = value; }
		}
		
        [Column(Name = "PurchaseDate", DataType = "DateTime")]
		public DateTime PurchaseDate
		{
			get { return _PurchaseDate; }
			set { _PurchaseDate = value; }
		}
		
        [Column(Name = "DepreciationValue", DataType = "Decimal")]
		public decimal DepreciationValue
		{
			get { return _DepreciationValue; }
			set { _DepreciationValue = value; }
		}
		
        [Column(Name = "Accumulation", DataType = "Decimal")]
		public decimal Accumulation
		{
			get { return _Accumulation; }
			set { _Accumulation = value; }
		}
		
        [Column(Name = "EndingValue", DataType = "Decimal")]
		public decimal EndingValue
		{
			get { return _EndingValue; }
			set { _EndingValue = value; }
		}
		
        [Column(Name = "JournalValue", DataType = "Decimal")]
		public decimal JournalValue
		{
			get { return _JournalValue; }
			set { _JournalValue = value; }
		}
		
        [Column(Name = "Descriptions", DataType = "String")]
		public string Descriptions
		{
			get { return _Descriptions; }
			set { _Descriptions = value; }
		}
		
        [Column(Name = "VendorName", DataType = "String")]
		public string VendorName
		{
			get { return _VendorName; }
			set { _VendorName = value; }
		}
		
        [Column(Name = "ContractNo", DataType = "String")]
		public string ContractNo
		{
			get { return _ContractNo; }
			set { _ContractNo = value; }
		}
		#endregion
    }
}
