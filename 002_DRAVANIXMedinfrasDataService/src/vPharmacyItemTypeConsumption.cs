/*
 * Holds one line of vPharmacyItemTypeConsumption: a consumption document with its number and date,
 * an item with the quantity used, its unit, type and price, and the warehouse and location it came
 * from. The mapped properties are plain field-backed get/set pairs, each tied to a column by its
 * Column attribute. LineAmount is the only computed member. It multiplies ItemUsed by ItemPrice on
 * each read, so it follows any later change to either value.
 */
using System;

using DRAVANIX.Medinfras.Data.Service;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    #region vPharmacyItemTypeConsumption
    [Serializable]
    [Table(Name = "vPharmacyItemTypeConsumption")]
    public class vPharmacyItemTypeConsumption
    {
        /// <summary>
        /// No constructor fills these fields, so unset strings stay null, numbers 0 and
        /// ConsumptionDate DateTime.MinValue.
        /// </summary>
        private string _ConsumptionNo;
        private DateTime _ConsumptionDate;
        /// <summary>
        /// ConsumptionDateText is its own column, and this class never formats ConsumptionDate into
        /// it, so the two agree only if the source provides matching values.
        /// </summary>
        private string _ConsumptionDateText;
        private string _Consumption;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// ItemUsed is a double and ItemPrice a decimal, which is why LineAmount converts the
        /// quantity before multiplying.
        /// </summary>
        private double _ItemUsed;
        private string _ItemUnit;
        private string _ItemType;
        private decimal _ItemPrice;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;

        [Column(Name = "ConsumptionNo", DataType = "String")]
        public string ConsumptionNo
        {
            set
            {
                _ConsumptionNo = value;
            }
            get
            {
                return _ConsumptionNo;
            }
        }
        [Column(Name = "ConsumptionDate", DataType = "DateTime")]
        public DateTime ConsumptionDate
        {
            set
            {
                _ConsumptionDate = value;
            }
            get
            {
                return _ConsumptionDate;
            }
        }
        [Column(Name = "ConsumptionDateText", DataType = "String")]
        public string ConsumptionDateText
        {
            set
            {
                _ConsumptionDateText = value;
            }
            get
            {
                return _ConsumptionDateText;
            }
        }
        [Column(Name = "Consumption", DataType = "String")]
        public string Consumption
        {
            set
            {
                _Consumption = value;
            }
            get
            {
                return _Consumption;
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
        [Column(Name = "ItemUsed", DataType = "Double")]
        public double ItemUsed
        {
            set
            {
                _ItemUsed = value;
            }
            get
            {
                return _ItemUsed;
            }
        }
        [Column(Name = "ItemUnit", DataType = "String")]
        public string ItemUnit
        {
            set
            {
                _ItemUnit = value;
            }
            get
            {
                return _ItemUnit;
            }
        }
        [Column(Name = "ItemType", DataType = "String")]
        public string ItemType
        {
            set
            {
                _ItemType = value;
            }
            get
            {
                return _ItemType;
            }
        }
        [Column(Name = "ItemPrice", DataType = "Decimal")]
        public decimal ItemPrice
        {
            set
            {
                _ItemPrice = value;
            }
            get
            {
                return _ItemPrice;
            }
        }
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
        [Column(Name = "LocationName", DataType = "String")]
        public string LocationName
        {
            set
            {
                _LocationName = value;
            }
            get
            {
                return _LocationName;
            }
        }

        /// <summary>
        /// Has no Column attribute, so the value is computed here rather than read from a column.
        /// Example: ItemUsed 3 and ItemPrice 1250.50 give 3m × 1250.50m = 3751.50, and a negative
        /// ItemUsed yields a negative amount.
        /// </summary>
        public decimal LineAmount
        {
            get
            {
                // Convert.ToDecimal throws OverflowException if ItemUsed is NaN, infinite or
                // beyond the decimal range, and it rounds the value to at most 15 significant
                // digits. The product can also overflow decimal.
                return Convert.ToDecimal(ItemUsed) * ItemPrice;
            }
        }
    }
    #endregion
}
