/*
 * Maps one row of the vGeneralLedgerSubAccount table as four strings, kdGroup, nmGroup,
 * kdSubLedger and nmSubLedger, each tied to the same-named column through the Table and Column
 * attributes.
 */
using System;
using System.Data.Common;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vGeneralLedgerSubAccount")]
    public class vGeneralLedgerSubAccount
    {
        #region Private Members

		private string _kdGroup;
		private string _nmGroup;
		private string _kdSubLedger;
		private string _nmSubLedger;

        #endregion
		#region Public Properties

        /// <summary>
        /// All four are plain strings that start as null, with no checks on the values assigned.
        /// </summary>
        [Column(Name = "kdGroup", DataType = "String")]
		public string kdGroup
		{
			get { return _kdGroup; }
			set { _kdGroup = value; }
		}
		
        [Column(Name = "nmGroup", DataType = "String")]
		public string nmGroup
		{
			get { return _nmGroup; }
			set { _nmGroup = value; }
		}
		
        [Column(Name = "kdSubLedger", DataType = "String")]
		public string kdSubLedger
		{
			get { return _kdSubLedger; }
			set { _kdSubLedger = value; }
		}
		
        [Column(Name = "nmSubLedger", DataType = "String")]
		public string nmSubLedger
		{
			get { return _nmSubLedger; }
			set { _nmSubLedger = value; }
		}
		#endregion
    }
}
