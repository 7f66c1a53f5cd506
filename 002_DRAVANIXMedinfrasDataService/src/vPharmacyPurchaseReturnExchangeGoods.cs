/*
 * Holds one row read from the vPharmacyPurchaseReturnExchangeGoods view. An exchange number and
 * date are linked to a return number, warehouse, location and supplier. One item (ItemCode,
 * ItemName, Quantity) is paired with a second item (ItemCodeReturn, ItemNameReturn,
 * QuantityReturn), plus a unit and a factor. Each property wraps a private field tagged with a
 * ColumnAttribute of the same name. There are no computed members, so any totals or conversions
 * happen outside this type.
 */
using System;
using System.Xml.Serialization;

using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Serialization writes only the private fields listed below, all of which are mapped columns.
    /// </summary>
    [Serializable]
    [Table(Name = "vPharmacyPurchaseReturnExchangeGoods")]
    public class vPharmacyPurchaseReturnExchangeGoods
    {
        #region Member Variables

        private string _ExchangeNo;
        private DateTime _ExchangeDate;
        /// <summary>
        /// ReturnNo is a plain string column. Nothing here checks it against a
        /// vPharmacyPurchaseReturn row.
        /// </summary>
        private string _ReturnNo;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// The Return-suffixed code and name form a second item alongside ItemCode and ItemName.
        /// The type does not require the two codes to differ or to match.
        /// </summary>
        private string _ItemCodeReturn;
        private string _ItemNameReturn;
        /// <summary>
        /// Quantity and QuantityReturn are independent doubles. No member compares them or scales
        /// either by Factor.
        /// </summary>
        private double _Quantity;
        private double _QuantityReturn;
        private string _SupplierCode;
        private string _SupplierName;
        private string _ItemUnit;
        /// <summary>
        /// Factor is a double that is only stored. Its relation to ItemUnit is not expressed in
        /// this type.
        /// </summary>
        private double _Factor;

        #endregion

        #region Properties

        [ColumnAttribute(Name = "ExchangeNo", DataType = "String")]
        public string ExchangeNo
        {
            get { return _ExchangeNo; }
            set { _ExchangeNo = value; }
        }
        /// <summary>
        /// Unlike the other view types, this one has no text column for the date. Unset, it reads
        /// as DateTime.MinValue.
        /// </summary>
        [ColumnAttribute(Name = "ExchangeDate", DataType = "DateTime")]
        public DateTime ExchangeDate
        {
            get { return _ExchangeDate; }
            set { _ExchangeDate = value; }
        }
        [ColumnAttribute(Name = "ReturnNo", DataType = "String")]
        public string ReturnNo
        {
            get { return _ReturnNo; }
            set { _ReturnNo = value; }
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
        [ColumnAttribute(Name = "ItemCodeReturn", DataType = "String")]
        public string ItemCodeReturn
        {
            get { return _ItemCodeReturn; }
            set { _ItemCodeReturn = value; }
        }
        [ColumnAttribute(Name = "ItemNameReturn", DataType = "String")]
        public string ItemNameReturn
        {
            get { return _ItemNameReturn; }
            set { _ItemNameReturn = value; }
        }
        [ColumnAttribute(Name = "Quantity", DataType = "Double")]
        public double Quantity
        {
            get { return _Quantity; }
            set { _Quantity = value; }
        }
        [ColumnAttribute(Name = "QuantityReturn", DataType = "Double")]
        public double QuantityReturn
        {
            get { return _QuantityReturn; }
            set { _QuantityReturn = value; }
        }
        [ColumnAttribute(Name = "SupplierCode", DataType = "String")]
        public string SupplierCode
        {
            get { return _SupplierCode; }
            set { _SupplierCode = value; }
        }
        [ColumnAttribute(Name = "SupplierName", DataType = "String")]
        public string SupplierName
        {
            get { return _SupplierName; }
            set { _SupplierName = value; }
        }
        [ColumnAttribute(Name = "ItemUnit", DataType = "String")]
        public string ItemUnit
        {
            get { return _ItemUnit; }
            set { _ItemUnit = value; }
        }
        [ColumnAttribute(Name = "Factor", DataType = "Double")]
        public double Factor
        {
            get { return _Factor; }
            set { _Factor = value; }
        }
        #endregion
    }
}
