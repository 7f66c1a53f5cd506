/*
 * Describes one bed from the table named vBedMaster. It holds its class and ward, each as a code
 * and a name, a status code and name, a RegistrationNo, and three flags. The properties are thin
 * wrappers over private fields mapped to same-named columns. The bool flags default to false and
 * the strings to null.
 */
#region Using
using System;

using DRAVANIX.Data.Core.Dal;

#endregion

namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vBedMaster")]
	public class vBedMaster
	{
		#region Public Properties
		private string _BedNo;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BedNo", DataType = "String")]
		public string BedNo
		{
		  get { return _BedNo; }
		  set { _BedNo = value; }
		}

		/// <summary>
		/// ClassCode/ClassName, WardCode/WardName and BedStatusCode/BedStatusName are independent
		/// fields, so setting a code never updates its paired name.
		/// </summary>
		private string _ClassCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ClassCode", DataType = "String")]
		public string ClassCode
		{
		  get { return _ClassCode; }
		  set { _ClassCode = value; }
		}

		private string _ClassName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ClassName", DataType = "String")]
		public string ClassName
		{
		  get { return _ClassName; }
		  set { _ClassName = value; }
		}

		private string _WardCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "WardCode", DataType = "String")]
		public string WardCode
		{
		  get { return _WardCode; }
		  set { _WardCode = value; }
		}

		private string _WardName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "WardName", DataType = "String")]
		public string WardName
		{
		  get { return _WardName; }
		  set { _WardName = value; }
		}

		/// <summary>
		/// IsActive, IsAddition and IsCountBOR are non-nullable bool, so an instance built without
		/// data reports all three as false.
		/// </summary>
		private bool _IsActive;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsActive", DataType = "Boolean")]
		public bool IsActive
		{
		  get { return _IsActive; }
		  set { _IsActive = value; }
		}

		/// <summary>
		/// Status is split into a code and a name here, whereas vBedInformationRI has a single
		/// BedStatus string.
		/// </summary>
		private string _BedStatusCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BedStatusCode", DataType = "String")]
		public string BedStatusCode
		{
		  get { return _BedStatusCode; }
		  set { _BedStatusCode = value; }
		}

		private string _BedStatusName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BedStatusName", DataType = "String")]
		public string BedStatusName
		{
		  get { return _BedStatusName; }
		  set { _BedStatusName = value; }
		}

		private string _RegistrationNo;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RegistrationNo", DataType = "String")]
		public string RegistrationNo
		{
		  get { return _RegistrationNo; }
		  set { _RegistrationNo = value; }
		}

		private bool _IsAddition;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsAddition", DataType = "Boolean")]
		public bool IsAddition
		{
		  get { return _IsAddition; }
		  set { _IsAddition = value; }
		}

		private bool _IsCountBOR;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsCountBOR", DataType = "Boolean")]
		public bool IsCountBOR
		{
		  get { return _IsCountBOR; }
		  set { _IsCountBOR = value; }
		}
		#endregion

	}
}
