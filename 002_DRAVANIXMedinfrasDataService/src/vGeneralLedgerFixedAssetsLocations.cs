/*
 * Maps one row of the vGeneralLedgerFixedAssetsLocations table, a location code and name with a
 * description and an active flag, column by column through the Table and Column attributes.
 */
using System;
using System.Data.Common;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vGeneralLedgerFixedAssetsLocations")]
    public class vGeneralLedgerFixedAssetsLocations
    {
        #region Private Members

		private string _LocationCode;
		private string _LocationName;
		private string _Descriptions;
		private bool _IsActive;

        #endregion
		#region Public Properties

        [Column(Name = "LocationCode", DataType = "String")]
		public string LocationCode
		{
			get { return _LocationCode; }
			set { _LocationCode = value; }
		}
		
        [Column(Name = "LocationName", DataType = "String")]
		public string LocationName
		{
			get { return _LocationName; }
			set { _LocationName = value; }
		}
		
        [Column(Name = "Descriptions", DataType = "String")]
		public string Descriptions
		{
			get { return _Descriptions; }
			set { _Descriptions = value; }
		}
		
        /// <summary>
        /// IsActive is a non-nullable bool, so a row that is never assigned a value reads as false.
        /// </summary>
        [Column(Name = "IsActive", DataType = "Boolean")]
		public bool IsActive
		{
			get { return _IsActive; }
			set { _IsActive = value; }
		}
		#endregion
    }
}
