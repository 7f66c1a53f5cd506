using System;

namespace DRAVANIX.Data.Core.Dal
{
    /// <summary>Maps a property to a column by Name; DataType is the column's declared type name.</summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class ColumnAttribute : Attribute
    {
        public string Name { get; set; }
        public string DataType { get; set; }
        public bool IsPrimaryKey { get; set; }
        public bool IsIdentity { get; set; }
        public bool IsNullable { get; set; }
    }
}
