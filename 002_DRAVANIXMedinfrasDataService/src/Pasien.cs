/*
 * Maps the pasien table for DbHelper, keyed only on norm, so GetRecord, Update and Delete match on
 * that column alone.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>The patient master row of the pasien table, keyed by medical record number.</summary>
    [Serializable]
    [Table(Name = "pasien")]
    public class Pasien : DbDataModel
    {
        [Column(Name = "norm", DataType = "String", IsPrimaryKey = true)]
        public string NoRM { get; set; }

        [Column(Name = "nama", DataType = "String")]
        public string Nama { get; set; }

        [Column(Name = "kdseks", DataType = "String")]
        public string KdSeks { get; set; }

        /// <summary>
        /// A NULL tgllahir reads as DateTime.MinValue, which IsNullable turns back into NULL on
        /// write.
        /// </summary>
        [Column(Name = "tgllahir", DataType = "DateTime", IsNullable = true)]
        public DateTime TglLahir { get; set; }

        [Column(Name = "jalan", DataType = "String")]
        public string Jalan { get; set; }

        [Column(Name = "kota", DataType = "String")]
        public string Kota { get; set; }

        [Column(Name = "notelepon", DataType = "String")]
        public string NoTelepon { get; set; }

        /// <summary>
        /// Not nullable: a NULL aktif reads as false, and false is written as false.
        /// </summary>
        [Column(Name = "aktif", DataType = "Boolean")]
        public bool Aktif { get; set; }
    }
}
