/*
 * Holds one business partner row from the table named vBusinessPartner. It contains code and name,
 * a contact person's name, position and phone, two address lines, telephone and fax numbers, and
 * an active flag. Each property reads and writes a private field mapped to a same-named column,
 * with no formatting or checks on phone or address text.
 */
#region Using
using System;

using DRAVANIX.Data.Core.Dal;

#endregion

namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vBusinessPartner")]
	public class vBusinessPartner
	{
		#region Public Properties
		private string _BusinessPartnerCode;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BusinessPartnerCode", DataType = "String")]
		public string BusinessPartnerCode
		{
		  get { return _BusinessPartnerCode; }
		  set { _BusinessPartnerCode = value; }
		}

		private string _BusinessPartnerName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BusinessPartnerName", DataType = "String")]
		public string BusinessPartnerName
		{
		  get { return _BusinessPartnerName; }
		  set { _BusinessPartnerName = value; }
		}

		/// <summary>
		/// The three ContactPerson fields are independent strings. Nothing requires a phone when a
		/// name is set, or the reverse.
		/// </summary>
		private string _ContactPersonName;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ContactPersonName", DataType = "String")]
		public string ContactPersonName
		{
		  get { return _ContactPersonName; }
		  set { _ContactPersonName = value; }
		}

		private string _ContactPersonPosition;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ContactPersonPosition", DataType = "String")]
		public string ContactPersonPosition
		{
		  get { return _ContactPersonPosition; }
		  set { _ContactPersonPosition = value; }
		}

		private string _ContactPersonPhone;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ContactPersonPhone", DataType = "String")]
		public string ContactPersonPhone
		{
		  get { return _ContactPersonPhone; }
		  set { _ContactPersonPhone = value; }
		}

		/// <summary>
		/// The address is stored as two separate lines, and either one may be null, so callers
		/// joining them must allow for that.
		/// </summary>
		private string _AddressLine1;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AddressLine1", DataType = "String")]
		public string AddressLine1
		{
		  get { return _AddressLine1; }
		  set { _AddressLine1 = value; }
		}

		private string _AddressLine2;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AddressLine2", DataType = "String")]
		public string AddressLine2
		{
		  get { return _AddressLine2; }
		  set { _AddressLine2 = value; }
		}

		private string _TelephoneNo;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TelephoneNo", DataType = "String")]
		public string TelephoneNo
		{
		  get { return _TelephoneNo; }
		  set { _TelephoneNo = value; }
		}

		private string _FaxNo;
		[DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "FaxNo", DataType = "String")]
		public string FaxNo
		{
		  get { return _FaxNo; }
		  set { _FaxNo = value; }
		}

		/// <summary>
		/// IsActive defaults to false, so a new instance reads as inactive until the column value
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
