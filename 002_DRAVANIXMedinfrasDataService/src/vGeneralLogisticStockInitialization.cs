/*
 * Carries one row of vGeneralLogisticStockInitialization as a plain record. The row holds
 * warehouse and location codes with their names, an item with Price, Qty and Unit, an IsApproved
 * flag, the initialization date both as a DateTime and as text, and the Updater. Each public
 * property only reads or writes its private field and carries a Column name and type string.
 * Nothing is computed or validated in the class.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[Table(Name="vGeneralLogisticStockInitialization")]
	public class vGeneralLogisticStockInitialization
	{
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
		
		/// <summary>
		/// Price is decimal but Qty is double, and C# has no implicit conversion between the two. A
		/// line total therefore needs an explicit cast: Price * (decimal)Qty with 1500 and 2 gives
		/// 3000.
		/// </summary>
		private decimal _Price;
		[Column(Name="Price", DataType="Decimal")]
		public decimal Price
		{
			get
			{
				return _Price;
			}
			set
			{
				_Price=value;
			}
		}	
		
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
		
		/// <summary>
		/// IsApproved reads false on a new instance until it is set.
		/// </summary>
		private bool _IsApproved;
		[Column(Name="IsApproved", DataType="Boolean")]
		public bool IsApproved
		{
			get
			{
				return _IsApproved;
			}
			set
			{
				_IsApproved=value;
			}
		}	
		
		/// <summary>
		/// InitializationDate and InitializationDateText are two separate columns. Assigning one
		/// does not update the other, so they can disagree if only one is set. An unset
		/// InitializationDate reads as DateTime.MinValue.
		/// </summary>
		private System.DateTime _InitializationDate;
		[Column(Name="InitializationDate", DataType="DateTime")]
		public System.DateTime InitializationDate
		{
			get
			{
				return _InitializationDate;
			}
			set
			{
				_InitializationDate=value;
			}
		}	
		
		private string _InitializationDateText;
		[Column(Name="InitializationDateText", DataType="String")]
		public string InitializationDateText
		{
			get
			{
				return _InitializationDateText;
			}
			set
			{
				_InitializationDateText=value;
			}
		}	
		
		private string _Updater;
		[Column(Name="Updater", DataType="String")]
		public string Updater
		{
			get
			{
				return _Updater;
			}
			set
			{
				_Updater=value;
			}
		}	
		
	}
}
