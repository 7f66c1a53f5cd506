/*
 * Carries one row of vGeneralLogisticSupplierItem as a plain record. The row pairs a supplier code
 * and name with an item, its product line and alternate unit, and adds a Price, a Discount, a VAT
 * flag and the last update's date and user. Each property only reads or writes its private field
 * and carries a Column name and type string. No pricing is applied, so Price, Discount and VAT are
 * never combined in the class.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[Table(Name="vGeneralLogisticSupplierItem")]
	public class vGeneralLogisticSupplierItem
	{
		private string _SupplierCode;
		[Column(Name="SupplierCode", DataType="String")]
		public string SupplierCode
		{
			get
			{
				return _SupplierCode;
			}
			set
			{
				_SupplierCode=value;
			}
		}	
		
		private string _SupplierName;
		[Column(Name="SupplierName", DataType="String")]
		public string SupplierName
		{
			get
			{
				return _SupplierName;
			}
			set
			{
				_SupplierName=value;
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
		
		private string _AlternateUnit;
		[Column(Name="AlternateUnit", DataType="String")]
		public string AlternateUnit
		{
			get
			{
				return _AlternateUnit;
			}
			set
			{
				_AlternateUnit=value;
			}
		}	
		
		/// <summary>
		/// Price is decimal while Discount is double, and C# allows no implicit conversion between
		/// them. Any formula using both needs an explicit cast, for example (decimal)Discount.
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
		
		private double _Discount;
		[Column(Name="Discount", DataType="Double")]
		public double Discount
		{
			get
			{
				return _Discount;
			}
			set
			{
				_Discount=value;
			}
		}	
		
		/// <summary>
		/// VAT is a bool flag, not a rate or amount, and it reads false until set.
		/// </summary>
		private bool _VAT;
		[Column(Name="VAT", DataType="Boolean")]
		public bool VAT
		{
			get
			{
				return _VAT;
			}
			set
			{
				_VAT=value;
			}
		}	
		
		/// <summary>
		/// An UpdatedDate that was never assigned reads as DateTime.MinValue, because DateTime
		/// cannot be null.
		/// </summary>
		private System.DateTime _UpdatedDate;
		[Column(Name="UpdatedDate", DataType="DateTime")]
		public System.DateTime UpdatedDate
		{
			get
			{
				return _UpdatedDate;
			}
			set
			{
				_UpdatedDate=value;
			}
		}	
		
		private string _UpdatedUser;
		[Column(Name="UpdatedUser", DataType="String")]
		public string UpdatedUser
		{
			get
			{
				return _UpdatedUser;
			}
			set
			{
				_UpdatedUser=value;
			}
		}	
		
	}
}
