using System;

namespace DRAVANIX.Data.Core.Dal
{
    /// <summary>Names the table or view a class maps to.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class TableAttribute : Attribute
    {
        public string Name { get; set; }
    }
}
