/*
 * Represents one bed line from the table named vBedInformationRI, pairing BedNumber, RoomName and
 * RoomClass with Name, Gender, MedicalNo, Payer, Doctor and BedStatus text. All nine members are
 * string properties over private fields, mapped to same-named columns with no logic, so each is
 * null until assigned.
 */
#region Using
using System;

using DRAVANIX.Data.Core.Dal;

#endregion

namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vBedInformationRI")]
	public class vBedInformationRI
	{
		#region Public Properties
		private string _BedNumber;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BedNumber", DataType = "String")]
		public string BedNumber
		{
		  get { return _BedNumber; }
		  set { _BedNumber = value; }
		}

		/// <summary>
		/// Name is a single name column; there is no FirstName/LastName split as in vAppointmentRJ.
		/// </summary>
		private string _Name;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Name", DataType = "String")]
		public string Name
		{
		  get { return _Name; }
		  set { _Name = value; }
		}

		private string _Gender;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Gender", DataType = "String")]
		public string Gender
		{
		  get { return _Gender; }
		  set { _Gender = value; }
		}

		private string _MedicalNo;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "MedicalNo", DataType = "String")]
		public string MedicalNo
		{
		  get { return _MedicalNo; }
		  set { _MedicalNo = value; }
		}

		private string _Payer;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Payer", DataType = "String")]
		public string Payer
		{
		  get { return _Payer; }
		  set { _Payer = value; }
		}

		private string _Doctor;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Doctor", DataType = "String")]
		public string Doctor
		{
		  get { return _Doctor; }
		  set { _Doctor = value; }
		}

		/// <summary>
		/// BedStatus is one free-text column, whereas vBedMaster splits status into BedStatusCode
		/// and BedStatusName. Comparisons here therefore run on whatever string the source
		/// supplies.
		/// </summary>
		private string _BedStatus;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BedStatus", DataType = "String")]
		public string BedStatus
		{
		  get { return _BedStatus; }
		  set { _BedStatus = value; }
		}

		private string _RoomName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RoomName", DataType = "String")]
		public string RoomName
		{
		  get { return _RoomName; }
		  set { _RoomName = value; }
		}

		private string _RoomClass;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RoomClass", DataType = "String")]
		public string RoomClass
		{
		  get { return _RoomClass; }
		  set { _RoomClass = value; }
		}
		#endregion

	}
}
