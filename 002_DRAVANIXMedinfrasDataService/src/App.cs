using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>One application (service area) code, such as RJ, RI, RD, MD or MCU.</summary>
    [Serializable]
    [Table(Name = "App")]
    public class App : DbDataModel
    {
        [Column(Name = "AppId", DataType = "String", IsPrimaryKey = true)]
        public string AppId { get; set; }

        [Column(Name = "AppName", DataType = "String")]
        public string AppName { get; set; }
    }
}
