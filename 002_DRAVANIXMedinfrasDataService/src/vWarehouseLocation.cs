/*
 * Maps one row of the vWarehouseLocation source. It pairs a warehouse with a location, each given
 * as a code and a name, together with a start date and a status code and name.
 */
using System;
using DRAVANIX.Data.Core;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vWarehouseLocation")]
    public class vWarehouseLocation
    {
        /// <summary>
        /// Column names match property names exactly, including case.
        /// </summary>
        private string _WarehouseCode;

        [Column(Name = "WarehouseCode", DataType = "String")]
        public string WarehouseCode
        {
            get { return _WarehouseCode; }
            set { _WarehouseCode = value; }
        }

        private string _WarehouseName;

        [Column(Name = "WarehouseName", DataType = "String")]
        public string WarehouseName
        {
            get { return _WarehouseName; }
            set { _WarehouseName = value; }
        }
   
        private string _LocationCode;

        [Column(Name = "LocationCode", DataType = "String")]
        public string LocationCode
        {
            get { return _LocationCode; }
            set { _LocationCode = value; }
        }

        private string _LocationName;

        [Column(Name = "LocationName", DataType = "String")]
        public string LocationName
        {
            get { return _LocationName; }
            set { _LocationName = value; }
        }

        /// <summary>
        /// Left unset, this holds DateTime.MinValue. Nothing in the class compares it with any
        /// other date.
        /// </summary>
        private DateTime _StartDate;

        [Column(Name = "StartDate", DataType = "DateTime")]
        public DateTime StartDate
        {
            get { return _StartDate; }
            set { _StartDate = value; }
        }

        /// <summary>
        /// Status is kept as a code and a separate name, and nothing here keeps the two consistent.
        /// </summary>
        private string _StatusCode;

        [Column(Name = "StatusCode", DataType = "String")]
        public string StatusCode
        {
            get { return _StatusCode; }
            set { _StatusCode = value; }
        }

        private string _StatusName;

        [Column(Name = "StatusName", DataType = "String")]
        public string StatusName
        {
            get { return _StatusName; }
            set { _StatusName = value; }
        }
    }
}
