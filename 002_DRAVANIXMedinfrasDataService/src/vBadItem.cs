/*
 * Carries one item row from the table named vBadItem: code, name, SmallUnit and BigUnit, the
 * FaktorKc and FaktorBs values, and three prices. Each property is mapped to a same-named column
 * and is backed by a plain private field.
 */
#region Using
using System;

using DRAVANIX.Data.Core.Dal;

#endregion

namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vBadItem")]
	public class vBadItem
	{
		#region Public Properties
		private string _ItemCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemCode", DataType = "String")]
		public string ItemCode
		{
		  get { return _ItemCode; }
		  set { _ItemCode = value; }
		}

		private string _ItemName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemName", DataType = "String")]
		public string ItemName
		{
		  get { return _ItemName; }
		  set { _ItemName = value; }
		}

		private string _SmallUnit;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SmallUnit", DataType = "String")]
		public string SmallUnit
		{
		  get { return _SmallUnit; }
		  set { _SmallUnit = value; }
		}

		/// <summary>
		/// FaktorKc and FaktorBs are double while the prices are decimal. C# has no implicit
		/// conversion between the two, so combining a factor with a price requires an explicit
		/// cast, and the double side carries binary rounding.
		/// </summary>
		private double _FaktorKc;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "FaktorKc", DataType = "Double")]
		public double FaktorKc
		{
		  get { return _FaktorKc; }
		  set { _FaktorKc = value; }
		}

		private string _BigUnit;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BigUnit", DataType = "String")]
		public string BigUnit
		{
		  get { return _BigUnit; }
		  set { _BigUnit = value; }
		}

		private double _FaktorBs;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "FaktorBs", DataType = "Double")]
		public double FaktorBs
		{
		  get { return _FaktorBs; }
		  set { _FaktorBs = value; }
		}

		/// <summary>
		/// The three price fields default to 0m, so an unset price cannot be told apart from a real
		/// zero.
		/// </summary>
		private decimal _StockPrice;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "StockPrice", DataType = "Decimal")]
		public decimal StockPrice
		{
		  get { return _StockPrice; }
		  set { _StockPrice = value; }
		}

		private decimal _BasePrice;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BasePrice", DataType = "Decimal")]
		public decimal BasePrice
		{
		  get { return _BasePrice; }
		  set { _BasePrice = value; }
		}

		private decimal _DistributorPrice;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DistributorPrice", DataType = "Decimal")]
		public decimal DistributorPrice
		{
		  get { return _DistributorPrice; }
		  set { _DistributorPrice = value; }
		}
		#endregion

	}
}
