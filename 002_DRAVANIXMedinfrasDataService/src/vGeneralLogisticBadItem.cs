/*
 * Holds one item row from the "vGeneralLogisticBadItem" source: item code and name, two units with
 * the factors FaktorKc and FaktorBs, and three prices. Each property only reads or writes its
 * field, and each ColumnAttribute pairs the property with a column name and a type string that
 * matches its C# type. No conversion between SmallUnit and BigUnit, and no relation between the
 * prices, is computed here.
 */
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [TableAttribute(Name = "vGeneralLogisticBadItem")]
    [System.Serializable()]
    public class vGeneralLogisticBadItem
    {
        private string _ItemCode;
        private string _ItemName;
        private string _SmallUnit;
        /// <summary>
        /// The two factors are double while the three prices are decimal, so C# refuses to multiply
        /// a factor by a price without an explicit conversion such as Convert.ToDecimal.
        /// </summary>
        private double _FaktorKc;
        private string _BigUnit;
        private double _FaktorBs;
        private decimal _StockPrice;
        private decimal _BasePrice;
        private decimal _DistributorPrice;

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


        [ColumnAttribute(Name = "SmallUnit", DataType = "String")]
        public string SmallUnit
        {
            get { return _SmallUnit; }
            set { _SmallUnit = value; }
        }


        /// <summary>
        /// The DataType string "Double" must match the double type of the property, and changing
        /// one without the other leaves them out of step.
        /// </summary>
        [ColumnAttribute(Name = "FaktorKc", DataType = "Double")]
        public double FaktorKc
        {
            get { return _FaktorKc; }
            set { _FaktorKc = value; }
        }

        [ColumnAttribute(Name = "BigUnit", DataType = "String")]
        public string BigUnit
        {
            get { return _BigUnit; }
            set { _BigUnit = value; }
        }

        [ColumnAttribute(Name = "FaktorBs", DataType = "Double")]
        public double FaktorBs
        {
            get { return _FaktorBs; }
            set { _FaktorBs = value; }
        }


        [ColumnAttribute(Name = "StockPrice", DataType = "Decimal")]
        public decimal StockPrice
        {
            get { return _StockPrice; }
            set { _StockPrice = value; }
        }


        [ColumnAttribute(Name = "BasePrice", DataType = "Decimal")]
        public decimal BasePrice
        {
            get { return _BasePrice; }
            set { _BasePrice = value; }
        }


        [ColumnAttribute(Name = "DistributorPrice", DataType = "Decimal")]
        public decimal DistributorPrice
        {
            get { return _DistributorPrice; }
            set { _DistributorPrice = value; }
        }
    }

}
