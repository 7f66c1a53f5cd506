/*
 * Holds one row of the vPharmacyStockOpnameResult source named by the Table attribute, with
 * stored, annotated properties for the opname header, location, item, the quantity pair and a unit
 * price. Three read-only members without ColumnAttribute derive figures from these on every read:
 * DifferenceQty is the absolute gap between Qty and ResultQty, DifferenceValue prices that gap at
 * StockPrice, and StockValue prices ResultQty. Set Qty, ResultQty and StockPrice before reading
 * the derived values, since unset decimals count as zero.
 */
using System;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Common;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vPharmacyStockOpnameResult")]
    public class vPharmacyStockOpnameResult
    {
        #region Variable Declaration
        private string _StockOpnameNo;
        private DateTime _StockOpnameDate;
        private string _StockOpnameDateText;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        private string _ItemCode;
        private string _ItemName;
        private string _ProductLineName;
        private decimal _Qty;
        private string _Unit;
        private decimal _ResultQty;
        /// <summary>
        /// Stored, not derived: it is not recomputed from Qty and ResultQty, so it can disagree
        /// with DifferenceQty.
        /// </summary>
        private bool _IsDifference;
        /// <summary>
        /// Unit price used by both DifferenceValue and StockValue; if left unset it is zero, and
        /// both values come out zero.
        /// </summary>
        private decimal _StockPrice;
        #endregion

        #region Getter/Setter
        [ColumnAttribute(Name = "StockOpnameNo", DataType = "String")]
        public string StockOpnameNo
        {
            get { return _StockOpnameNo; }
            set { _StockOpnameNo = value; }
        }

        [ColumnAttribute(Name = "StockOpnameDate", DataType = "DateTime")]
        public DateTime StockOpnameDate
        {
            get { return _StockOpnameDate; }
            set { _StockOpnameDate = value; }
        }

        [ColumnAttribute(Name = "StockOpnameDateText", DataType = "String")]
        public string StockOpnameDateText
        {
            get { return _StockOpnameDateText; }
            set { _StockOpnameDateText = value; }
        }

        [ColumnAttribute(Name = "WarehouseCode", DataType = "String")]
        public string WarehouseCode
        {
            get { return _WarehouseCode; }
            set { _WarehouseCode = value; }
        }

        [ColumnAttribute(Name = "WarehouseName", DataType = "String")]
        public string WarehouseName
        {
            get { return _WarehouseName; }
            set { _WarehouseName = value; }
        }

        [ColumnAttribute(Name = "ProductLineName", DataType = "String")]
        public string ProductLineName
        {
            get { return _ProductLineName; }
            set { _ProductLineName = value; }
        }

        [ColumnAttribute(Name = "LocationCode", DataType = "String")]
        public string LocationCode
        {
            get { return _LocationCode; }
            set { _LocationCode = value; }
        }

        [ColumnAttribute(Name = "LocationName", DataType = "String")]
        public string LocationName
        {
            get { return _LocationName; }
            set { _LocationName = value; }
        }

        [ColumnAttribute(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }

        [ColumnAttribute(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }

        [ColumnAttribute(Name = "Qty", DataType = "Decimal")]
        public decimal Qty
        {
            get { return _Qty; }
            set { _Qty = value; }
        }

        [ColumnAttribute(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }

        [ColumnAttribute(Name = "ResultQty", DataType = "Decimal")]
        public decimal ResultQty
        {
            get { return _ResultQty; }
            set { _ResultQty = value; }
        }

        [ColumnAttribute(Name = "IsDifference", DataType = "Boolean")]
        public bool IsDifference
        {
            get { return _IsDifference; }
            set { _IsDifference = value; }
        }

        [ColumnAttribute(Name = "StockPrice", DataType = "Double")]
        public decimal StockPrice
        {
            get { return _StockPrice; }
            set { _StockPrice = value; }
        }

        /// <summary>
        /// Math.Abs drops the sign, so a shortage and a surplus of the same size look alike: Qty 10
        /// with ResultQty 7 gives 3, and with ResultQty 13 it also gives 3.
        /// </summary>
        public decimal DifferenceQty
        {
            get
            {
                return Math.Abs(Qty - ResultQty);
            }
        }

        /// <summary>
        /// Example: DifferenceQty 3 at StockPrice 1500 gives 4500. Because DifferenceQty is never
        /// negative, the result goes negative only if StockPrice does.
        /// </summary>
        public decimal DifferenceValue
        {
            get
            {
                // Decimal multiplication throws OverflowException if the product exceeds the
                // decimal range, rather than wrapping.
                return DifferenceQty * StockPrice;
            }
        }

        /// <summary>
        /// Values the counted quantity, not Qty: ResultQty 7 at StockPrice 1500 gives 10500.
        /// </summary>
        public decimal StockValue
        {
            get
            {
                return ResultQty * StockPrice;
            }
        }

        #endregion
    }
}
