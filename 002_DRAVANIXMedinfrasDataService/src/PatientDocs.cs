/*
 * Maps the PatientDocs table onto a serializable model. Each property with a Column attribute
 * names its column, its data type and whether the column may be null. ID is the identity key that
 * PatientDocsDao looks records up by. fileurl is the one property with no column, and it is worked
 * out on every read from a setting plus filename.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "PatientDocs")]
    public class PatientDocs : DbDataModel
    {
        /// <summary>
        /// Each field backs exactly one public property of the same name.
        /// </summary>
        private int _ID;
        private string _appID;
        private string _noreg;
        private string _nobukti;
        private string _nodokumen;
        private string _filename;
        private string _fileextension;
        private string _description;
        private string _uploadby;
        private DateTime _uploaddate;

        /// <summary>
        /// Marked as identity, so its value comes from the database and not from the caller.
        /// </summary>
        [Column(Name = "ID", DataType = "Int32", IsPrimaryKey = true, IsIdentity = true)]
        public int ID
        {
            get { return _ID; }
            set { _ID = value; }
        }

        [Column(Name = "appID", DataType = "String")]
        public string appID
        {
            get { return _appID; }
            set { _appID = value; }
        }

        [Column(Name = "noreg", DataType = "String")]
        public string noreg
        {
            get { return _noreg; }
            set { _noreg = value; }
        }

        [Column(Name = "nobukti", DataType = "String")]
        public string nobukti
        {
            get { return _nobukti; }
            set { _nobukti = value; }
        }

        [Column(Name = "nodokumen", DataType = "String")]
        public string nodokumen
        {
            get { return _nodokumen; }
            set { _nodokumen = value; }
        }

        /// <summary>
        /// This column and the four after it are marked nullable; appID, noreg, nobukti and
        /// nodokumen are not.
        /// </summary>
        [Column(Name = "filename", DataType = "String", IsNullable = true)]
        public string filename
        {
            get { return _filename; }
            set { _filename = value; }
        }

        [Column(Name = "fileextension", DataType = "String", IsNullable = true)]
        public string fileextension
        {
            get { return _fileextension; }
            set { _fileextension = value; }
        }

        [Column(Name = "description", DataType = "String", IsNullable = true)]
        public string description
        {
            get { return _description; }
            set { _description = value; }
        }

        [Column(Name = "uploadby", DataType = "String", IsNullable = true)]
        public string uploadby
        {
            get { return _uploadby; }
            set { _uploadby = value; }
        }

        [Column(Name = "uploaddate", DataType = "DateTime", IsNullable = true)]
        public DateTime uploaddate
        {
            get { return _uploaddate; }
            set { _uploaddate = value; }
        }

        public string fileurl
        {
            get
            {
                // The lookup runs again on every read of fileurl, so a changed docpath setting
                // shows up at once.
                SettingParameter set = BusinessLayer.GetSetVar("RS_", "docpath");
                string path = set.Nilai;
                // Joins the two strings as they are, with no separator added. For example, Nilai
                // "docs/" and filename "scan1.pdf" give "docs/scan1.pdf". If filename is null, the
                // result is just the path.
                return string.Format("{0}{1}", path, filename);
            }
        }
    }
}
