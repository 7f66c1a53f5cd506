/*
 * Maps rows of Sys.columns to a column name, a numeric type id, and nullable and identity flags.
 * The read-only Type property turns that numeric id into one of the data type strings that the
 * Column attributes of the model classes carry, such as "Int32", "Decimal" or "String". Type is
 * computed from _UserTypeID on each read and is not stored.
 */
using DRAVANIX.Data.Core.Dal;
using System;
namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[Table(Name = "Sys.columns")]
	public class SysColumns : DbDataModel
	{
        private string _Name;
        /// <summary>
        /// type: String
        /// </summary>
        [Column(Name = "name", DataType = "String")]
        public string Name
        {
            get { return _Name; }
            set { _Name = value; }
        }

        private int _UserTypeID;
        [Column(Name = "user_type_id", DataType = "String")]
        public int UserTypeID
        {
            get { return _UserTypeID; }
            set { _UserTypeID = value; }
        }

        private bool _IsNullable;
        /// <summary>
        /// type: Boolean
        /// </summary>
        [Column(Name = "is_nullable", DataType = "Boolean")]
        public bool IsNullable
        {
            get { return _IsNullable; }
            set { _IsNullable = value; }
        }

        private bool _IsIdentity;
        /// <summary>
        /// type: Boolean
        /// </summary>
        [Column(Name = "is_identity", DataType = "Boolean")]
        public bool IsIdentity
        {
            get { return _IsIdentity; }
            set { _IsIdentity = value; }
        }

        public string Type 
        {
            get 
            { 
                // Several ids share a result: 48 and 52 both give "Int16", 40 and 61 give
                // "DateTime", and 60, 106 and 108 give "Decimal". Any id not listed, including 0
                // on a new instance, falls through to "String".
                switch (_UserTypeID)
                {
                    case 48 : return "Int16";
                    case 56 : return "Int32";
                    case 104 : return "Boolean";
                    case 40 : case 61 : return "DateTime";
                    case 62 : return "Double";
                    case 60: case 106 : case 108 : return "Decimal";
                    case 52 : return "Int16";
                    case 127 : return "Int64";
                }
                return "String";
            }
        }
	}
}
