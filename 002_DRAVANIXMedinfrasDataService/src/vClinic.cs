/*
 * Describes one clinic row from the table named vClinic. It holds its code, name and type, a
 * Pharmacy set and a Logistic set of warehouse and location assignments, and an active flag. Each
 * of the thirteen properties is a plain accessor over its private field, mapped to a same-named
 * column, with no derivation between them.
 */
#region Using
using System;

using DRAVANIX.Data.Core.Dal;

#endregion

namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vClinic")]
	public class vClinic
	{
		#region Public Properties
		private string _ClinicCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ClinicCode", DataType = "String")]
		public string ClinicCode
		{
		  get { return _ClinicCode; }
		  set { _ClinicCode = value; }
		}

		private string _ClinicName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ClinicName", DataType = "String")]
		public string ClinicName
		{
		  get { return _ClinicName; }
		  set { _ClinicName = value; }
		}

		/// <summary>
		/// ClinicTypeCode and ClinicTypeName are read and written independently, so the type name
		/// can stop matching the code if only one is changed.
		/// </summary>
		private string _ClinicTypeCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ClinicTypeCode", DataType = "String")]
		public string ClinicTypeCode
		{
		  get { return _ClinicTypeCode; }
		  set { _ClinicTypeCode = value; }
		}

		private string _ClinicTypeName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ClinicTypeName", DataType = "String")]
		public string ClinicTypeName
		{
		  get { return _ClinicTypeName; }
		  set { _ClinicTypeName = value; }
		}

		/// <summary>
		/// The Pharmacy and Logistic groups are parallel but separate. Nothing checks that a
		/// location belongs to the warehouse beside it, or that the two groups differ.
		/// </summary>
		private string _PharmacyWarehouseCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PharmacyWarehouseCode", DataType = "String")]
		public string PharmacyWarehouseCode
		{
		  get { return _PharmacyWarehouseCode; }
		  set { _PharmacyWarehouseCode = value; }
		}

		private string _PharmacyWarehouseName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PharmacyWarehouseName", DataType = "String")]
		public string PharmacyWarehouseName
		{
		  get { return _PharmacyWarehouseName; }
		  set { _PharmacyWarehouseName = value; }
		}

		/// <summary>
		/// Each code has its own name field, so changing PharmacyLocationCode, for instance, leaves
		/// PharmacyLocationName as it was until that is set too.
		/// </summary>
		private string _PharmacyLocationCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PharmacyLocationCode", DataType = "String")]
		public string PharmacyLocationCode
		{
		  get { return _PharmacyLocationCode; }
		  set { _PharmacyLocationCode = value; }
		}

		private string _PharmacyLocationName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PharmacyLocationName", DataType = "String")]
		public string PharmacyLocationName
		{
		  get { return _PharmacyLocationName; }
		  set { _PharmacyLocationName = value; }
		}

		/// <summary>
		/// Any of the eight warehouse and location strings is null when not assigned, so a reader
		/// of the Logistic assignment should expect none.
		/// </summary>
		private string _LogisticWarehouseCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "LogisticWarehouseCode", DataType = "String")]
		public string LogisticWarehouseCode
		{
		  get { return _LogisticWarehouseCode; }
		  set { _LogisticWarehouseCode = value; }
		}

		private string _LogisticWarehouseName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "LogisticWarehouseName", DataType = "String")]
		public string LogisticWarehouseName
		{
		  get { return _LogisticWarehouseName; }
		  set { _LogisticWarehouseName = value; }
		}

		private string _LogisticLocationCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "LogisticLocationCode", DataType = "String")]
		public string LogisticLocationCode
		{
		  get { return _LogisticLocationCode; }
		  set { _LogisticLocationCode = value; }
		}

		private string _LogisticLocationName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "LogisticLocationName", DataType = "String")]
		public string LogisticLocationName
		{
		  get { return _LogisticLocationName; }
		  set { _LogisticLocationName = value; }
		}

		/// <summary>
		/// IsActive defaults to false on a new instance and becomes true only when the column value
		/// or a caller sets it.
		/// </summary>
		private bool _IsActive;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsActive", DataType = "Boolean")]
		public bool IsActive
		{
		  get { return _IsActive; }
		  set { _IsActive = value; }
		}
		#endregion

	}
}
