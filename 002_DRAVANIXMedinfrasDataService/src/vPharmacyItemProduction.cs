/*
 * Holds one row of the vPharmacyItemProduction source. A row has a production document with its
 * date, warehouse, location, produced item, quantity and costs, plus one component item with its
 * quantity and price. The Table attribute names the source, and each Column attribute ties a
 * property to a column name and a DataType string that matches the property's CLR type. Every
 * mapped property is a plain get/set over a private field, so values are kept exactly as assigned,
 * with no checks. The one derived member, TotalComponentPrice, reads ComponentQty and
 * ComponentPrice on each call.
 */
using System;

using DRAVANIX.Medinfras.Data.Service;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    #region vPharmacyItemProduction
    /// <summary>
    /// Serializable lets the runtime serializer copy all the private fields below, so renaming or
    /// retyping a field changes the serialized shape of an instance.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyItemProduction")]
    public class vPharmacyItemProduction
    {
        /// <summary>
        /// No constructor sets these fields, so until assigned the strings stay null, the numbers
        /// 0, IsApproved false and ProductionDate DateTime.MinValue.
        /// </summary>
        private string _ProductionNo;
        private DateTime _ProductionDate;
        /// <summary>
        /// ProductionDateText is a column separate from ProductionDate, and nothing in this class
        /// derives one from the other, so they agree only if the source supplies matching values.
        /// </summary>
        private string _ProductionDateText;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// Qty, Price and ProductionCost are double, while ComponentPrice below is decimal, so any
        /// arithmetic that mixes the two kinds needs an explicit conversion, as TotalComponentPrice
        /// does.
        /// </summary>
        private double _Qty;
        private string _Unit;
        private double _Price;
        private double _ProductionCost;
        private bool _IsApproved;
        /// <summary>
        /// The component fields sit on the same row as the produced-item fields and hold a single
        /// component, with no collection.
        /// </summary>
        private string _ComponentItemCode;
        private string _ComponentItemName;
        private double _ComponentQty;
        private string _ComponentUnit;
        private decimal _ComponentPrice;

        [Column(Name = "ProductionNo", DataType = "String")]
        public string ProductionNo
        {
            set
            {
                _ProductionNo = value;
            }
            get
            {
                return _ProductionNo;
            }
        }
        [Column(Name = "ProductionDate", DataType = "DateTime")]
        public DateTime ProductionDate
        {
            set
            {
                _ProductionDate = value;
            }
            get
            {
                return _ProductionDate;
            }
        }
        [Column(Name = "ProductionDateText", DataType = "String")]
        public string ProductionDateText
        {
            set
            {
                _ProductionDateText = value;
            }
            get
            {
                return _ProductionDateText;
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
        [Column(Name = "Qty", DataType = "Double")]
        public double Qty
        {
            set
            {
                _Qty = value;
            }
            get
            {
                return _Qty;
            }
        }
        [Column(Name = "Unit", DataType = "String")]
        public string Unit
        {
            set
            {
                _Unit = value;
            }
            get
            {
                return _Unit;
            }
        }
        [Column(Name = "Price", DataType = "Double")]
        public double Price
        {
            set
            {
                _Price = value;
            }
            get
            {
                return _Price;
            }
        }
        [Column(Name = "ProductionCost", DataType = "Double")]
        public double ProductionCost
        {
            set
            {
                _ProductionCost = value;
            }
            get
            {
                return _ProductionCost;
            }
        }
        [Column(Name = "IsApproved", DataType = "Boolean")]
        public bool IsApproved
        {
            set
            {
                _IsApproved = value;
            }
            get
            {
                return _IsApproved;
            }
        }
        [Column(Name = "ComponentItemCode", DataType = "String")]
        public string ComponentItemCode
        {
            set
            {
                _ComponentItemCode = value;
            }
            get
            {
                return _ComponentItemCode;
            }
        }
        [Column(Name = "ComponentItemName", DataType = "String")]
        public string ComponentItemName
        {
            set
            {
                _ComponentItemName = value;
            }
            get
            {
                return _ComponentItemName;
            }
        }
        [Column(Name = "ComponentQty", DataType = "Double")]
        public double ComponentQty
        {
            set
            {
                _ComponentQty = value;
            }
            get
            {
                return _ComponentQty;
            }
        }
        [Column(Name = "ComponentUnit", DataType = "String")]
        public string ComponentUnit
        {
            set
            {
                _ComponentUnit = value;
            }
            get
            {
                return _ComponentUnit;
            }
        }
        /// <summary>
        /// The only decimal column in this row, and the money factor that TotalComponentPrice
        /// multiplies by.
        /// </summary>
        [Column(Name = "ComponentPrice", DataType = "Decimal")]
        public decimal ComponentPrice
        {
            set
            {
                _ComponentPrice = value;
            }
            get
            {
                return _ComponentPrice;
            }
        }

        /// <summary>
        /// Computed on every read and carries no Column attribute, so it is not tied to any column
        /// of the source. Example: ComponentQty 2.5 and ComponentPrice 4000 give 2.5m × 4000m =
        /// 10000, and an instance with default values gives 0.
        /// </summary>
        public decimal TotalComponentPrice
        {
            get
            {
                // Convert.ToDecimal turns the double quantity into a decimal first, because C# has
                // no implicit conversion between double and decimal. It throws OverflowException
                // for NaN, infinity or a magnitude beyond the decimal range, and it keeps at most
                // 15 significant digits of the double. The product itself can also overflow
                // decimal.
                return Convert.ToDecimal(ComponentQty) * ComponentPrice;
            }
        }
    }
    #endregion
}
