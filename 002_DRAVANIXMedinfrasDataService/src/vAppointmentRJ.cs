/*
 * Holds one appointment row as a flat record of settable properties, each mapped by name to a
 * column of the table named vAppointmentRJ through the DAL's TableAttribute and ColumnAttribute.
 * Every property reads or writes its private backing field with no validation, conversion or
 * change tracking, so whatever the data layer or a caller assigns is stored as is. There is no
 * constructor or method. Strings start as null, IsVoid starts as false and both dates start as
 * DateTime.MinValue until populated.
 */
#region Using
using System;

using DRAVANIX.Data.Core.Dal;

#endregion

namespace DRAVANIX.Medinfras.Data.Service
{
	/// <summary>
	/// [Serializable] lets the runtime's serializers copy the private fields, so renaming a backing
	/// field changes the serialized shape even when the property name stays the same.
	/// </summary>
	[Serializable]
	[DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vAppointmentRJ")]
	public class vAppointmentRJ
	{
		#region Public Properties
		private string _AppointmentNo;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AppointmentNo", DataType = "String")]
		public string AppointmentNo
		{
		  get { return _AppointmentNo; }
		  set { _AppointmentNo = value; }
		}

		/// <summary>
		/// AppointmentDate and AppointmentDateText are separate columns with separate fields.
		/// Neither is derived from the other, so setting the DateTime leaves the text untouched and
		/// the two can disagree.
		/// </summary>
		private DateTime _AppointmentDate;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AppointmentDate", DataType = "DateTime")]
		public DateTime AppointmentDate
		{
		  get { return _AppointmentDate; }
		  set { _AppointmentDate = value; }
		}

		private string _AppointmentDateText;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AppointmentDateText", DataType = "String")]
		public string AppointmentDateText
		{
		  get { return _AppointmentDateText; }
		  set { _AppointmentDateText = value; }
		}

		/// <summary>
		/// AppointmentTime is a string kept apart from AppointmentDate, so time arithmetic requires
		/// the caller to parse it first.
		/// </summary>
		private string _AppointmentTime;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AppointmentTime", DataType = "String")]
		public string AppointmentTime
		{
		  get { return _AppointmentTime; }
		  set { _AppointmentTime = value; }
		}

		private string _VisitType;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "VisitType", DataType = "String")]
		public string VisitType
		{
		  get { return _VisitType; }
		  set { _VisitType = value; }
		}

		private string _MedicalNo;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "MedicalNo", DataType = "String")]
		public string MedicalNo
		{
		  get { return _MedicalNo; }
		  set { _MedicalNo = value; }
		}

		private string _FirstName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "FirstName", DataType = "String")]
		public string FirstName
		{
		  get { return _FirstName; }
		  set { _FirstName = value; }
		}

		private string _LastName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "LastName", DataType = "String")]
		public string LastName
		{
		  get { return _LastName; }
		  set { _LastName = value; }
		}

		private string _Gender;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Gender", DataType = "String")]
		public string Gender
		{
		  get { return _Gender; }
		  set { _Gender = value; }
		}

		/// <summary>
		/// DateOfBirth is a non-nullable DateTime, so a missing value cannot be told apart from
		/// DateTime.MinValue if the field is left unset.
		/// </summary>
		private DateTime _DateOfBirth;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DateOfBirth", DataType = "DateTime")]
		public DateTime DateOfBirth
		{
		  get { return _DateOfBirth; }
		  set { _DateOfBirth = value; }
		}

		private string _Telephone;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Telephone", DataType = "String")]
		public string Telephone
		{
		  get { return _Telephone; }
		  set { _Telephone = value; }
		}

		private string _MobilePhone;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "MobilePhone", DataType = "String")]
		public string MobilePhone
		{
		  get { return _MobilePhone; }
		  set { _MobilePhone = value; }
		}

		/// <summary>
		/// The DoctorCode/DoctorName and ServiceUnitCode/ServiceUnitName pairs are stored
		/// independently. Changing a code does not refresh its name.
		/// </summary>
		private string _DoctorCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DoctorCode", DataType = "String")]
		public string DoctorCode
		{
		  get { return _DoctorCode; }
		  set { _DoctorCode = value; }
		}

		private string _DoctorName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DoctorName", DataType = "String")]
		public string DoctorName
		{
		  get { return _DoctorName; }
		  set { _DoctorName = value; }
		}

		private string _ServiceUnitCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ServiceUnitCode", DataType = "String")]
		public string ServiceUnitCode
		{
		  get { return _ServiceUnitCode; }
		  set { _ServiceUnitCode = value; }
		}

		private string _ServiceUnitName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ServiceUnitName", DataType = "String")]
		public string ServiceUnitName
		{
		  get { return _ServiceUnitName; }
		  set { _ServiceUnitName = value; }
		}

		/// <summary>
		/// IsVoid defaults to false, so a freshly constructed instance reads as not void until the
		/// flag is set.
		/// </summary>
		private bool _IsVoid;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsVoid", DataType = "Boolean")]
		public bool IsVoid
		{
		  get { return _IsVoid; }
		  set { _IsVoid = value; }
		}
		#endregion

	}
}
