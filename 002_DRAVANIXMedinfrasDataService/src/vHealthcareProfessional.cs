/*
 * Holds one vHealthcareProfessional row as a plain record. The row has a code and name, a
 * professional type, a date of birth, a specialty code and name, a physician type and an active
 * flag. Each property only reads or writes its private field and is paired with a column name and
 * type string. No rule links the type, specialty and physician fields to one another.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[Table(Name="vHealthcareProfessional")]
	public class vHealthcareProfessional
	{
		private string _HealthcareProfessionalCode;
		[Column(Name="HealthcareProfessionalCode", DataType="String")]
		public string HealthcareProfessionalCode
		{
			get
			{
				return _HealthcareProfessionalCode;
			}
			set
			{
				_HealthcareProfessionalCode=value;
			}
		}	
		
		private string _HealthcareProfessionalName;
		[Column(Name="HealthcareProfessionalName", DataType="String")]
		public string HealthcareProfessionalName
		{
			get
			{
				return _HealthcareProfessionalName;
			}
			set
			{
				_HealthcareProfessionalName=value;
			}
		}	
		
		/// <summary>
		/// The property and its Column Name share the spelling HealhtcareProfessionalType. Callers
		/// must use exactly that spelling, and changing the property name leaves the attribute
		/// string as it is.
		/// </summary>
		private string _HealhtcareProfessionalType;
		[Column(Name="HealhtcareProfessionalType", DataType="String")]
		public string HealhtcareProfessionalType
		{
			get
			{
				return _HealhtcareProfessionalType;
			}
			set
			{
				_HealhtcareProfessionalType=value;
			}
		}	
		
		/// <summary>
		/// An unset DateOfBirth reads as DateTime.MinValue. Any age worked out from it on a fresh
		/// instance would therefore be far too large.
		/// </summary>
		private System.DateTime _DateOfBirth;
		[Column(Name="DateOfBirth", DataType="DateTime")]
		public System.DateTime DateOfBirth
		{
			get
			{
				return _DateOfBirth;
			}
			set
			{
				_DateOfBirth=value;
			}
		}	
		
		private string _SpecialtyCode;
		[Column(Name="SpecialtyCode", DataType="String")]
		public string SpecialtyCode
		{
			get
			{
				return _SpecialtyCode;
			}
			set
			{
				_SpecialtyCode=value;
			}
		}	
		
		private string _SpecialtyName;
		[Column(Name="SpecialtyName", DataType="String")]
		public string SpecialtyName
		{
			get
			{
				return _SpecialtyName;
			}
			set
			{
				_SpecialtyName=value;
			}
		}	
		
		/// <summary>
		/// PhysicianType is a separate string from HealhtcareProfessionalType; setting one leaves
		/// the other unchanged.
		/// </summary>
		private string _PhysicianType;
		[Column(Name="PhysicianType", DataType="String")]
		public string PhysicianType
		{
			get
			{
				return _PhysicianType;
			}
			set
			{
				_PhysicianType=value;
			}
		}	
		
		/// <summary>
		/// IsActive reads false until set, so a newly created instance looks inactive.
		/// </summary>
		private bool _IsActive;
		[Column(Name="IsActive", DataType="Boolean")]
		public bool IsActive
		{
			get
			{
				return _IsActive;
			}
			set
			{
				_IsActive=value;
			}
		}	
		
	}
}
