/*
 * Holds one movement line of vPharmacyNarcoticsUsage: a transaction date and name, an item, a
 * receipt number, supplier and unit, a factor, and a set of quantities. Every property is a plain
 * field-backed get/set tied to a column by its Column attribute. The class derives nothing, so
 * each quantity is exactly what the source or caller assigned.
 */
using System;
using System.Data.SqlClient;
using DRAVANIX.Medinfras.Data.Service;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    #region vPharmacyNarcoticsUsage
    /// <summary>
    /// Serializable copies all the fields, of both numeric kinds, so changing a field's name or
    /// type changes the serialized form.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyNarcoticsUsage")]
    public class vPharmacyNarcoticsUsage
    {
        /// <summary>
        /// No constructor sets these fields, so TransactionDate stays DateTime.MinValue and the
        /// strings stay null until assigned.
        /// </summary>
        private DateTime _TransactionDate;
        private string _ItemCode;
        private string _ItemName;
        private string _ReceiveNo;
        /// <summary>
        /// Factor is a double stored as given, and no member here multiplies or divides any
        /// quantity by it.
        /// </summary>
        private double _Factor;
        private string _SupplierCode;
        private string _SupplierName;
        private string _Unit;
        /// <summary>
        /// StartQty, QtyInmasuk and TempQty are double, while QtyOut and EndQty are decimal, so
        /// arithmetic that combines them needs an explicit conversion.
        /// </summary>
        private double _StartQty;
        private double _QtyInmasuk;
        private double _TempQty;
        /// <summary>
        /// Nothing here ties EndQty to the other quantities: setting StartQty, QtyInmasuk or QtyOut
        /// leaves EndQty unchanged. A caller that builds a balance itself, say from StartQty 10,
        /// QtyInmasuk 5 and QtyOut 3, must first convert the two doubles to decimal to get 12.
        /// </summary>
        private decimal _QtyOut;
        private decimal _EndQty;
        private string _TransactionName;

        [Column(Name = "TransactionDate", DataType = "DateTime")]
        public DateTime TransactionDate
        {
            set
            {
                _TransactionDate = value;
            }
            get
            {
                return _TransactionDate;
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
        [Column(Name = "ReceiveNo", DataType = "String")]
        public string ReceiveNo
        {
            set
            {
                _ReceiveNo = value;
            }
            get
            {
                return _ReceiveNo;
            }
        }
        [Column(Name = "Factor", DataType = "Double")]
        public double Factor
        {
            set
            {
                _Factor = value;
            }
            get
            {
                return _Factor;
            }
        }
        [Column(Name = "SupplierCode", DataType = "String")]
        public string SupplierCode
        {
            set
            {
                _SupplierCode = value;
            }
            get
            {
                return _SupplierCode;
            }
        }
        [Column(Name = "SupplierName", DataType = "String")]
        public string SupplierName
        {
            set
            {
                _SupplierName = value;
            }
            get
            {
                return _SupplierName;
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
        [Column(Name = "StartQty", DataType = "Double")]
        public double StartQty
        {
            set
            {
                _StartQty = value;
            }
            get
            {
                return _StartQty;
            }
        }
        [Column(Name = "QtyInmasuk", DataType = "Double")]
        public double QtyInmasuk
        {
            set
            {
                _QtyInmasuk = value;
            }
            get
            {
                return _QtyInmasuk;
            }
        }
        [Column(Name = "TempQty", DataType = "Double")]
        public double TempQty
        {
            set
            {
                _TempQty = value;
            }
            get
            {
                return _TempQty;
            }
        }
        [Column(Name = "QtyOut", DataType = "Decimal")]
        public decimal QtyOut
        {
            set
            {
                _QtyOut = value;
            }
            get
            {
                return _QtyOut;
            }
        }
        [Column(Name = "EndQty", DataType = "Decimal")]
        public decimal EndQty
        {
            set
            {
                _EndQty = value;
            }
            get
            {
                return _EndQty;
            }
        }
        [Column(Name = "TransactionName", DataType = "String")]
        public string TransactionName
        {
            set
            {
                _TransactionName = value;
            }
            get
            {
                return _TransactionName;
            }
        }
    }
    #endregion
}
