/*
 * Maps one row of the vWarehouseLocationGL source. It has the same warehouse, location and
 * start-date fields as vWarehouseLocation but no status fields, and its property and column names
 * are written in lower camel case.
 */
using System;
using DRAVANIX.Data.Core;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vWarehouseLocationGL")]
    public class vWarehouseLocationGL
    {

        private string _warehouseCode;

        /// <summary>
        /// The Column Name keeps the lower-case first letter of the property, unlike the
        /// WarehouseCode column used by vWarehouseLocation.
        /// </summary>
        [Column(Name = "warehouseCode", DataType = "String")]
        public string warehouseCode
        {
            get { return _warehouseCode; }
            set { _warehouseCode = value; }
        }

        private string _warehouseName;

        [Column(Name = "warehouseName", DataType = "String")]
        public string warehouseName
        {
            get { return _warehouseName; }
            set { _warehouseName = value; }
        }

        private string _locationCode;

        [Column(Name = "locationCode", DataType = "String")]
        public string locationCode
        {
            get { return _locationCode; }
            set { _locationCode = value; }
        }

        private string _locationName;

        [Column(Name = "locationName", DataType = "String")]
        public string locationName
        {
            get { return _locationName; }
            set { _locationName = value; }
        }

        /// <summary>
        /// Left unassigned, this reads as DateTime.MinValue.
        /// </summary>
        private DateTime _startDate;

        [Column(Name = "startDate", DataType = "DateTime")]
        public DateTime startDate
        {
            get { return _startDate; }
            set { _startDate = value; }
        }
    }
}
