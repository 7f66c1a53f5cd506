/*
 * Represents one row of the ReportParameterLabel table, pairing a parameter name with a label and
 * an IsDate flag. ReportParameterLabelDao reads rows into new instances and passes instances back
 * to its DbHelper to write them.
 */
using DRAVANIX.Data.Core.Dal;
using System;
namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[Table(Name = "ReportParameterLabel")]
	public class ReportParameterLabel : DbDataModel
	{
        /// <summary>
        /// ID carries both IsIdentity and IsPrimaryKey, so it is the int key that
        /// ReportParameterLabelDao.Get and Delete take. An instance made with new holds 0 here
        /// until a value is set.
        /// </summary>
        private int _ID;
        /// <summary>
        /// type: Int32
        /// primary key, identity
        /// </summary>
        [Column(Name = "ID", DataType = "Int32", IsIdentity = true, IsPrimaryKey = true)]
        public int ID
        {
            get { return _ID; }
            set { _ID = value; }
        }

        private string _ParameterName;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "ParameterName", DataType = "String")]
        public string ParameterName
        {
            get { return _ParameterName; }
            set { _ParameterName = value; }
        }

        private string _ParameterLabel;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "ParameterLabel", DataType = "String")]
        public string ParameterLabel
        {
            get { return _ParameterLabel; }
            set { _ParameterLabel = value; }
        }

        private bool _IsDate;
        /// <summary>
        /// type: Boolean
        /// </summary>
        [Column(Name = "IsDate", DataType = "Boolean")]
        public bool IsDate
        {
            get { return _IsDate; }
            set { _IsDate = value; }
        }
	}
}
