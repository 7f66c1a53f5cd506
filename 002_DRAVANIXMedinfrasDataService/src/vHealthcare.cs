/*
 * Holds one vHealthcare row: an ID and name, three address lines, two phone numbers and a fax
 * number. All of these are strings read and written directly through their properties, with the
 * Column attribute giving each property's column name.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[Table(Name="vHealthcare")]
	public class vHealthcare
	{
		private string _HealthcareID;
		[Column(Name="HealthcareID", DataType="String")]
		public string HealthcareID
		{
			get
			{
				return _HealthcareID;
			}
			set
			{
				_HealthcareID=value;
			}
		}	
		
		private string _HealthcareName;
		[Column(Name="HealthcareName", DataType="String")]
		public string HealthcareName
		{
			get
			{
				return _HealthcareName;
			}
			set
			{
				_HealthcareName=value;
			}
		}	
		
		/// <summary>
		/// AddressLine1, AddressLine2 and AddressLine3 are separate columns. The class neither
		/// joins them nor requires any of them to be filled.
		/// </summary>
		private string _AddressLine1;
		[Column(Name="AddressLine1", DataType="String")]
		public string AddressLine1
		{
			get
			{
				return _AddressLine1;
			}
			set
			{
				_AddressLine1=value;
			}
		}	
		
		private string _AddressLine2;
		[Column(Name="AddressLine2", DataType="String")]
		public string AddressLine2
		{
			get
			{
				return _AddressLine2;
			}
			set
			{
				_AddressLine2=value;
			}
		}	
		
		private string _AddressLine3;
		[Column(Name="AddressLine3", DataType="String")]
		public string AddressLine3
		{
			get
			{
				return _AddressLine3;
			}
			set
			{
				_AddressLine3=value;
			}
		}	
		
		/// <summary>
		/// Phone and fax numbers are kept as strings, so leading zeros and symbols such as + stay
		/// as entered. No format check is applied.
		/// </summary>
		private string _PhoneNo1;
		[Column(Name="PhoneNo1", DataType="String")]
		public string PhoneNo1
		{
			get
			{
				return _PhoneNo1;
			}
			set
			{
				_PhoneNo1=value;
			}
		}	
		
		private string _PhoneNo2;
		[Column(Name="PhoneNo2", DataType="String")]
		public string PhoneNo2
		{
			get
			{
				return _PhoneNo2;
			}
			set
			{
				_PhoneNo2=value;
			}
		}	
		
		private string _FaxNo1;
		[Column(Name="FaxNo1", DataType="String")]
		public string FaxNo1
		{
			get
			{
				return _FaxNo1;
			}
			set
			{
				_FaxNo1=value;
			}
		}	
		
	}
}
