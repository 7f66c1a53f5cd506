/*
 * Holds one row of the Report table as a plain object: each private field backs a property whose
 * Column attribute pairs it with a column name, a data type string and key or nullability flags.
 * ReportDao builds its DbHelper from typeof(Report), fills a new Report from the data row in Get,
 * and hands Report instances to the helper in Insert, Update and Delete. The properties do no
 * checking; each getter and setter only reads or writes its own field.
 */
using DRAVANIX.Data.Core.Dal;
using System;
namespace DRAVANIX.Medinfras.Data.Service
{
	/// <summary>
	/// ReportID is the only property marked IsPrimaryKey, so it is the single string key that
	/// ReportDao.Get and ReportDao.Delete take to find a record.
	/// </summary>
	[Serializable]
	[Table(Name = "Report")]
	public class Report : DbDataModel
	{
        /// <summary>
        /// The attribute spells the column "ReportId", so the column name and the property name
        /// differ only in letter case.
        /// </summary>
        private string _ReportID;
        /// <summary>
        /// type: String
        /// primary key
        /// </summary>
        [Column(Name = "ReportId", DataType = "String", IsPrimaryKey = true)]
        public string ReportID
        {
            get { return _ReportID; }
            set { _ReportID = value; }
        }

        /// <summary>
        /// ParentReportID and Description are the only columns in this class flagged IsNullable;
        /// the other string columns carry no such flag, so null is declared acceptable for these
        /// two alone.
        /// </summary>
        private string _ParentReportID;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "ParentReportID", DataType = "String", IsNullable = true)]
        public string ParentReportID
        {
            get { return _ParentReportID; }
            set { _ParentReportID = value; }
        }

        private string _ReportCaption;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "ReportCaption", DataType = "String")]
        public string ReportCaption
        {
            get { return _ReportCaption; }
            set { _ReportCaption = value; }
        }

        private string _Url;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "Url", DataType = "String")]
        public string Url
        {
            get { return _Url; }
            set { _Url = value; }
        }

        private string _ReportParameter;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "ReportParameter", DataType = "String")]
        public string ReportParameter
        {
            get { return _ReportParameter; }
            set { _ReportParameter = value; }
        }

        private string _AppID;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "AppID", DataType = "String")]
        public string AppID
        {
            get { return _AppID; }
            set { _AppID = value; }
        }

        private string _ReportAsp;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "ReportAsp", DataType = "String")]
        public string ReportAsp
        {
            get { return _ReportAsp; }
            set { _ReportAsp = value; }
        }

        private string _ReportFIleName;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "ReportFIleName", DataType = "String")]
        public string ReportFIleName
        {
            get { return _ReportFIleName; }
            set { _ReportFIleName = value; }
        }

        private string _ReportSPName;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "ReportSPName", DataType = "String")]
        public string ReportSPName
        {
            get { return _ReportSPName; }
            set { _ReportSPName = value; }
        }

        private string _ReportFormat;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "ReportFormat", DataType = "String")]
        public string ReportFormat
        {
            get { return _ReportFormat; }
            set { _ReportFormat = value; }
        }

        /// <summary>
        /// The column names "isHeader" and "isActive" start in lower case, and so do their backing
        /// fields, while the public properties start in upper case.
        /// </summary>
        private bool _isHeader;
        /// <summary>
        /// type: Boolean
        /// </summary>
        [Column(Name = "isHeader", DataType = "Boolean")]
        public bool IsHeader
        {
            get { return _isHeader; }
            set { _isHeader = value; }
        }

        private bool _isActive;
        /// <summary>
        /// type: Boolean
        /// </summary>
        [Column(Name = "isActive", DataType = "Boolean")]
        public bool IsActive
        {
            get { return _isActive; }
            set { _isActive = value; }
        }

        private string _Description;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "Description", DataType = "String", IsNullable = true)]
        public string Description
        {
            get { return _Description; }
            set { _Description = value; }
        }

        /// <summary>
        /// PublishDate is a non-nullable DateTime, so a Report made with new and never assigned
        /// holds DateTime.MinValue here, while the bool fields start false and MarginTop starts at
        /// 0.
        /// </summary>
        private DateTime _PublishDate;
        /// <summary>
        /// type: DateTime
        /// </summary>
        [Column(Name = "PublishDate", DataType = "DateTime")]
        public DateTime PublishDate
        {
            get { return _PublishDate; }
            set { _PublishDate = value; }
        }

        private bool _IsShowHeader;
        /// <summary>
        /// type: Boolean
        /// </summary>
        [Column(Name = "IsShowHeader", DataType = "Boolean")]
        public bool IsShowHeader
        {
            get { return _IsShowHeader; }
            set { _IsShowHeader = value; }
        }

        /// <summary>
        /// The setter has no range check, so a zero or negative margin is stored exactly as given.
        /// </summary>
        private int _MarginTop;
        /// <summary>
        /// type: Int32
        /// </summary>
        [Column(Name = "MarginTop", DataType = "Int32")]
        public int MarginTop
        {
            get { return _MarginTop; }
            set { _MarginTop = value; }
        }

        private bool _IsShowParameter;
        /// <summary>
        /// type: Boolean
        /// </summary>
        [Column(Name = "IsShowParameter", DataType = "Boolean")]
        public bool IsShowParameter
        {
            get { return _IsShowParameter; }
            set { _IsShowParameter = value; }
        }
	}
}
