/*
 * Maps one row of the table named vClass to a ClassCode, a ClassName and an IsActive flag, each a
 * simple property over a private field.
 */
#region Using
using System;

using DRAVANIX.Data.Core.Dal;

#endregion

namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vClass")]
	public class vClass
	{
		#region Public Properties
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

		/// <summary>
		/// IsActive is a non-nullable bool that defaults to false, so an instance not filled from
		/// data reads as inactive.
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
