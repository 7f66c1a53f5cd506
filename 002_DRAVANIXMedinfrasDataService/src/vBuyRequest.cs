/*
 * Represents one row from the table named vBuyRequest. It holds the NoMinta number and TglMinta
 * date, the warehouse and location, and the item with its QtyMinta, Factor, units, price and
 * discount. It also holds the supplier, tender and group. Every property is a plain get/set over a
 * private field mapped to a same-named column. No member computes totals or converts units, so
 * callers work from the raw values. Codes and their names arrive as separate columns and are never
 * kept in step here.
 */
#region Using
using System;

using DRAVANIX.Data.Core.Dal;

#endregion

namespace DRAVANIX.Medinfras.Data.Service
{
	/// <summary>
	/// [Serializable] copies the private fields, so renaming a backing field alters serialized data
	/// even when the property name stays.
	/// </summary>
	[Serializable]
	[DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vBuyRequest")]
	public class vBuyRequest
	{
		#region Public Properties
		private string _NoMinta;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "NoMinta", DataType = "String")]
		public string NoMinta
		{
			get { return _NoMinta; }
			set { _NoMinta = value; }
		}

		private string _WarehouseCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "WarehouseCode", DataType = "String")]
		public string WarehouseCode
		{
			get { return _WarehouseCode; }
			set { _WarehouseCode = value; }
		}

		private string _LocationCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "LocationCode", DataType = "String")]
		public string LocationCode
		{
			get { return _LocationCode; }
			set { _LocationCode = value; }
		}

		/// <summary>
		/// TglMinta and TglMintaText are two columns with two fields. Assigning the DateTime does
		/// not rewrite the text, so the pair can differ.
		/// </summary>
		private DateTime _TglMinta;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TglMinta", DataType = "DateTime")]
		public DateTime TglMinta
		{
			get { return _TglMinta; }
			set { _TglMinta = value; }
		}

		private string _TglMintaText;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TglMintaText", DataType = "String")]
		public string TglMintaText
		{
			get { return _TglMintaText; }
			set { _TglMintaText = value; }
		}

		private string _ItemCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemCode", DataType = "String")]
		public string ItemCode
		{
			get { return _ItemCode; }
			set { _ItemCode = value; }
		}

		/// <summary>
		/// QtyMinta and Factor are stored side by side with no code relating them. Several unit
		/// columns (Unit, SmallUnitCode, BigUnit, SmallUnit) sit alongside, and nothing in this
		/// class ties QtyMinta to any one of them.
		/// </summary>
		private double _QtyMinta;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "QtyMinta", DataType = "Double")]
		public double QtyMinta
		{
			get { return _QtyMinta; }
			set { _QtyMinta = value; }
		}

		private double _Factor;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Factor", DataType = "Double")]
		public double Factor
		{
			get { return _Factor; }
			set { _Factor = value; }
		}

		private string _Unit;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Unit", DataType = "String")]
		public string Unit
		{
			get { return _Unit; }
			set { _Unit = value; }
		}

		private string _SmallUnitCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SmallUnitCode", DataType = "String")]
		public string SmallUnitCode
		{
			get { return _SmallUnitCode; }
			set { _SmallUnitCode = value; }
		}

		/// <summary>
		/// Supplier, tender, warehouse, location and group each come as separate code and name
		/// columns, stored independently.
		/// </summary>
		private string _SupplierCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SupplierCode", DataType = "String")]
		public string SupplierCode
		{
			get { return _SupplierCode; }
			set { _SupplierCode = value; }
		}

		private string _SupplierName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SupplierName", DataType = "String")]
		public string SupplierName
		{
			get { return _SupplierName; }
			set { _SupplierName = value; }
		}

		private string _Tender;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Tender", DataType = "String")]
		public string Tender
		{
			get { return _Tender; }
			set { _Tender = value; }
		}

		private string _WarehouseName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "WarehouseName", DataType = "String")]
		public string WarehouseName
		{
			get { return _WarehouseName; }
			set { _WarehouseName = value; }
		}

		private string _LocationName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "LocationName", DataType = "String")]
		public string LocationName
		{
			get { return _LocationName; }
			set { _LocationName = value; }
		}

		private string _ItemName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemName", DataType = "String")]
		public string ItemName
		{
			get { return _ItemName; }
			set { _ItemName = value; }
		}

		/// <summary>
		/// ItemName2 is a second name column separate from ItemName; neither falls back to the
		/// other when null.
		/// </summary>
		private string _ItemName2;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemName2", DataType = "String")]
		public string ItemName2
		{
			get { return _ItemName2; }
			set { _ItemName2 = value; }
		}

		/// <summary>
		/// ItemPrice is decimal while ItemDiscount, QtyMinta and Factor are double. C# has no
		/// implicit conversion between them, so a calculation needs an explicit cast, for example
		/// ItemPrice * (decimal)ItemDiscount. The double value may also carry binary rounding,
		/// since 0.1 is not exact in double.
		/// </summary>
		private decimal _ItemPrice;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemPrice", DataType = "Decimal")]
		public decimal ItemPrice
		{
			get { return _ItemPrice; }
			set { _ItemPrice = value; }
		}

		private double _ItemDiscount;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemDiscount", DataType = "Double")]
		public double ItemDiscount
		{
			get { return _ItemDiscount; }
			set { _ItemDiscount = value; }
		}

		private string _BigUnit;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BigUnit", DataType = "String")]
		public string BigUnit
		{
			get { return _BigUnit; }
			set { _BigUnit = value; }
		}

		private string _SmallUnit;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SmallUnit", DataType = "String")]
		public string SmallUnit
		{
			get { return _SmallUnit; }
			set { _SmallUnit = value; }
		}

		private string _TenderName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TenderName", DataType = "String")]
		public string TenderName
		{
			get { return _TenderName; }
			set { _TenderName = value; }
		}

		private string _GroupCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "GroupCode", DataType = "String")]
		public string GroupCode
		{
			get { return _GroupCode; }
			set { _GroupCode = value; }
		}

		private string _GroupName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "GroupName", DataType = "String")]
		public string GroupName
		{
			get { return _GroupName; }
			set { _GroupName = value; }
		}
		#endregion

	}
}
