/*
 * Holds one row that pairs a product (ProdCode, two names, UnitCode, SmallUnit, Cost, Persen) with
 * one item and its Quantity and ItemUnitCode, read from the "vGeneralLogisticFormulaProd" source.
 * Every property is a plain get/set over its field, with a ColumnAttribute naming the column and a
 * type string matching the C# type. No member computes anything from the fields. Persen and Cost
 * are never combined here, and Quantity is not converted between the product's units and the
 * item's unit.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [TableAttribute(Name = "vGeneralLogisticFormulaProd")]
    [System.Serializable()]
    public class vGeneralLogisticFormulaProd
    {
        #region Members

        private string _ProdCode;
        private string _ProdName;
        private string _ProdName2;
        /// <summary>
        /// The product carries two unit columns, UnitCode and SmallUnit, and the item a third,
        /// ItemUnitCode, and nothing here checks that they agree.
        /// </summary>
        private string _UnitCode;
        private string _SmallUnit;
        private double _Cost;
        private bool _Persen;
        private string _ItemCode;
        private string _ItemName;
        private string _ItemName2;
        /// <summary>
        /// Quantity is a double, so fractional amounts are allowed, and zero or negative values are
        /// not rejected here.
        /// </summary>
        private double _Quantity;
        private string _ItemUnitCode;

        #endregion

        #region Public Property

        [ColumnAttribute(Name = "ProdCode", DataType = "String")]
        public string ProdCode
        {
            get { return _ProdCode; }
            set { _ProdCode = value; }
        }

        [ColumnAttribute(Name = "ProdName", DataType = "String")]
        public string ProdName
        {
            get { return _ProdName; }
            set { _ProdName = value; }
        }

        [ColumnAttribute(Name = "ProdName2", DataType = "String")]
        public string ProdName2
        {
            get { return _ProdName2; }
            set { _ProdName2 = value; }
        }

        [ColumnAttribute(Name = "UnitCode", DataType = "String")]
        public string UnitCode
        {
            get { return _UnitCode; }
            set { _UnitCode = value; }
        }

        [ColumnAttribute(Name = "SmallUnit", DataType = "String")]
        public string SmallUnit
        {
            get { return _SmallUnit; }
            set { _SmallUnit = value; }
        }

        /// <summary>
        /// Cost is double, not decimal, so it carries binary floating-point rounding and needs an
        /// explicit conversion before it is mixed with decimal money values.
        /// </summary>
        [ColumnAttribute(Name = "Cost", DataType = "Double")]
        public double Cost
        {
            get { return _Cost; }
            set { _Cost = value; }
        }


        [ColumnAttribute(Name = "Persen", DataType = "Boolean")]
        public bool Persen
        {
            get { return _Persen; }
            set { _Persen = value; }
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

        [ColumnAttribute(Name = "ItemName2", DataType = "String")]
        public string ItemName2
        {
            get { return _ItemName2; }
            set { _ItemName2 = value; }
        }


        [ColumnAttribute(Name = "Quantity", DataType = "Double")]
        public double Quantity
        {
            get { return _Quantity; }
            set { _Quantity = value; }
        }

        [ColumnAttribute(Name = "ItemUnitCode", DataType = "String")]
        public string ItemUnitCode
        {
            get { return _ItemUnitCode; }
            set { _ItemUnitCode = value; }
        }

        #endregion
    }
}
