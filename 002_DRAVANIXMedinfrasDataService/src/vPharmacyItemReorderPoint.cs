/*
 * Holds one row of vPharmacyItemReorderPoint: a warehouse and location, an item, its minimum and
 * maximum stock levels, and a small-unit text. Each property is a plain field-backed get/set tied
 * to a column by its Column attribute, and the class computes nothing from them.
 */
using System;

using DRAVANIX.Medinfras.Data.Service;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    #region vPharmacyItemReorderPoint
    [Serializable]
    [Table(Name = "vPharmacyItemReorderPoint")]
    public class vPharmacyItemReorderPoint
    {
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        /// <summary>
        /// The column and property are named Location, not LocationName as in the other pharmacy
        /// row classes, so code that copies values between them must map the names by hand.
        /// </summary>
        private string _Location;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// MinStock and MaxStock are stored as given and both default to 0. Nothing here checks
        /// that MinStock does not exceed MaxStock or that either value is non-negative.
        /// </summary>
        private double _MinStock;
        private double _MaxStock;
        /// <summary>
        /// Held as a plain string, and the class does no unit conversion on the stock levels.
        /// </summary>
        private string _SmallUnit;

        [Column(Name = "WarehouseCode", DataType = "String")]
        public string WarehouseCode
        {
            set
            {
                _WarehouseCode = value;
            }
            get
            {
                return _WarehouseCode;
            }
        }
        [Column(Name = "WarehouseName", DataType = "String")]
        public string WarehouseName
        {
            set
            {
                _WarehouseName = value;
            }
            get
            {
                return _WarehouseName;
            }
        }
        [Column(Name = "LocationCode", DataType = "String")]
        public string LocationCode
        {
            set
            {
                _LocationCode = value;
            }
            get
            {
                return _LocationCode;
            }
        }
        [Column(Name = "Location", DataType = "String")]
        public string Location
        {
            set
            {
                _Location = value;
            }
            get
            {
                return _Location;
            }
        }
        [Column(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            set
            {
                _ItemCode = value;
            }
            get
            {
                return _ItemCode;
            }
        }
        [Column(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            set
            {
                _ItemName = value;
            }
            get
            {
                return _ItemName;
            }
        }
        [Column(Name = "MinStock", DataType = "Double")]
        public double MinStock
        {
            set
            {
                _MinStock = value;
            }
            get
            {
                return _MinStock;
            }
        }
        [Column(Name = "MaxStock", DataType = "Double")]
        public double MaxStock
        {
            set
            {
                _MaxStock = value;
            }
            get
            {
                return _MaxStock;
            }
        }
        [Column(Name = "SmallUnit", DataType = "String")]
        public string SmallUnit
        {
            set
            {
                _SmallUnit = value;
            }
            get
            {
                return _SmallUnit;
            }
        }
    }
    #endregion
}
