/*
 * Carries one row of vGeneralLogisticStockOpnameResult as a plain record. The row holds the opname
 * number and date (as both DateTime and text), the warehouse and location, an item with its
 * product line, Qty and Unit, a ResultQty beside it, an IsDifference flag and a StockPrice. Each
 * property only reads or writes its private field and is tagged with a Column name and type
 * string. The class compares and calculates nothing, so all values are exactly as assigned.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[Table(Name="vGeneralLogisticStockOpnameResult")]
	public class vGeneralLogisticStockOpnameResult
	{
		private string _StockOpnameNo;
		[Column(Name="StockOpnameNo", DataType="String")]
		public string StockOpnameNo
		{
			get
			{
				return _StockOpnameNo;
			}
			set
			{
				_StockOpnameNo=value;
			}
		}	
		
		private System.DateTime _StockOpnameDate;
		[Column(Name="StockOpnameDate", DataType="DateTime")]
		public System.DateTime StockOpnameDate
		{
			get
			{
				return _StockOpnameDate;
			}
			set
			{
				_StockOpnameDate=value;
			}
		}	
		
		/// <summary>
		/// StockOpnameDateText is its own column, not derived from StockOpnameDate, so the two can
		/// differ when only one is set.
		/// </summary>
		private string _StockOpnameDateText;
		[Column(Name="StockOpnameDateText", DataType="String")]
		public string StockOpnameDateText
		{
			get
			{
				return _StockOpnameDateText;
			}
			set
			{
				_StockOpnameDateText=value;
			}
		}	
		
		private string _WarehouseCode;
		[Column(Name="WarehouseCode", DataType="String")]
		public string WarehouseCode
		{
			get
			{
				return _WarehouseCode;
			}
			set
			{
				_WarehouseCode=value;
			}
		}	
		
		private string _WarehouseName;
		[Column(Name="WarehouseName", DataType="String")]
		public string WarehouseName
		{
			get
			{
				return _WarehouseName;
			}
			set
			{
				_WarehouseName=value;
			}
		}	
		
		private string _LocationCode;
		[Column(Name="LocationCode", DataType="String")]
		public string LocationCode
		{
			get
			{
				return _LocationCode;
			}
			set
			{
				_LocationCode=value;
			}
		}	
		
		private string _LocationName;
		[Column(Name="LocationName", DataType="String")]
		public string LocationName
		{
			get
			{
				return _LocationName;
			}
			set
			{
				_LocationName=value;
			}
		}	
		
		private string _ItemCode;
		[Column(Name="ItemCode", DataType="String")]
		public string ItemCode
		{
			get
			{
				return _ItemCode;
			}
			set
			{
				_ItemCode=value;
			}
		}	
		
		private string _ItemName;
		[Column(Name="ItemName", DataType="String")]
		public string ItemName
		{
			get
			{
				return _ItemName;
			}
			set
			{
				_ItemName=value;
			}
		}	
		
		private string _ProductLineName;
		[Column(Name="ProductLineName", DataType="String")]
		public string ProductLineName
		{
			get
			{
				return _ProductLineName;
			}
			set
			{
				_ProductLineName=value;
			}
		}	
		
		/// <summary>
		/// Qty and ResultQty are doubles, which carry binary rounding. For example, 0.1 + 0.2 does
		/// not equal 0.3 under ==, so an equality test between the two can fail for values that
		/// print the same.
		/// </summary>
		private double _Qty;
		[Column(Name="Qty", DataType="Double")]
		public double Qty
		{
			get
			{
				return _Qty;
			}
			set
			{
				_Qty=value;
			}
		}	
		
		private string _Unit;
		[Column(Name="Unit", DataType="String")]
		public string Unit
		{
			get
			{
				return _Unit;
			}
			set
			{
				_Unit=value;
			}
		}	
		
		private double _ResultQty;
		[Column(Name="ResultQty", DataType="Double")]
		public double ResultQty
		{
			get
			{
				return _ResultQty;
			}
			set
			{
				_ResultQty=value;
			}
		}	
		
		/// <summary>
		/// IsDifference is a stored flag, not computed from Qty and ResultQty here. It keeps
		/// whatever was assigned, even if the two quantities are equal, and reads false until set.
		/// </summary>
		private bool _IsDifference;
		[Column(Name="IsDifference", DataType="Boolean")]
		public bool IsDifference
		{
			get
			{
				return _IsDifference;
			}
			set
			{
				_IsDifference=value;
			}
		}	
		
		/// <summary>
		/// StockPrice is double, unlike the decimal Price on the other logistic records. Combining
		/// it with a decimal value needs an explicit cast in either direction.
		/// </summary>
		private double _StockPrice;
		[Column(Name="StockPrice", DataType="Double")]
		public double StockPrice
		{
			get
			{
				return _StockPrice;
			}
			set
			{
				_StockPrice=value;
			}
		}	
		
	}
}
