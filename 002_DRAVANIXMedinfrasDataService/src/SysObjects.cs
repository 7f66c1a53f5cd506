/*
 * Maps rows of Sys.objects to a name and an object id, with the id held as a double under column
 * type "Double". Like the other model classes, it only stores values, and nothing in it queries
 * the table.
 */
using DRAVANIX.Data.Core.Dal;
using System;
namespace DRAVANIX.Medinfras.Data.Service
{
	[Serializable]
	[Table(Name = "Sys.objects")]
	public class SysObjects : DbDataModel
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
        
        private double _ObjectID;
        /// <summary>
        /// type: Double
        /// </summary>
        [Column(Name = "object_id", DataType = "Double")]
        public double ObjectID
        {
            get { return _ObjectID; }
            set { _ObjectID = value; }
        }
	}
}
