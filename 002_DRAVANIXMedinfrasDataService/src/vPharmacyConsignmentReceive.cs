/*
 * Holds one row of the vPharmacyConsignmentReceive database view. Each row is a consignment
 * receipt header (number, dates, supplier, warehouse, location, approval flag) repeated with one
 * received item line (item, quantity, unit, price, discount, order number). The Table and Column
 * attributes name the view and the column behind each property, and [Serializable] lets instances
 * be serialized with their fields. Apart from plain get/set pairs over private fields, the class
 * adds TotalPrice, which is recomputed from ReceiveQty, Price and Discount on every read and is
 * never stored.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vPharmacyConsignmentReceive")]
    public class vPharmacyConsignmentReceive
    {
        #region Private members
        private string _ConsignmentReceiveNo;
        private DateTime _ConsignmentReceiveDate;
        /// <summary>
        /// Stored as its own column next to _ConsignmentReceiveDate. Nothing in this class derives
        /// one from the other, so setting the date leaves this text unchanged.
        /// </summary>
        private string _ConsignmentReceiveDateText;
        private string _DeliveryNo;
        private string _SupplierCode;
        private string _SupplierName;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        private bool _IsApproved;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// Quantity is a double while Price and Discount are decimal, so TotalPrice converts it to
        /// decimal before multiplying.
        /// </summary>
        private double _ReceiveQty;
        private string _Unit;
        private decimal _Price;
        /// <summary>
        /// TotalPrice treats this as an absolute amount taken off the whole line, not as a
        /// percentage.
        /// </summary>
        private decimal _Discount;
        private string _ConsignmentOrderNo;
        #endregion

        #region Public property
        [ColumnAttribute(Name = "ConsignmentReceiveNo", DataType = "String")]
        public string ConsignmentReceiveNo
        {
            get { return _ConsignmentReceiveNo; }
            set { _ConsignmentReceiveNo = value; }
        }

        [ColumnAttribute(Name = "ConsignmentReceiveDate", DataType = "DateTime")]
        public DateTime ConsignmentReceiveDate
        {
            get { return _ConsignmentReceiveDate; }
            set { _ConsignmentReceiveDate = value; }
        }

        [ColumnAttribute(Name = "ConsignmentReceiveDateText", DataType = "String")]
        public string ConsignmentReceiveDateText
        {
            get { return _ConsignmentReceiveDateText; }
            set { _ConsignmentReceiveDateText = value; }
        }

        [ColumnAttribute(Name = "DeliveryNo", DataType = "String")]
        public string DeliveryNo
        {
            get { return _DeliveryNo; }
            set { _DeliveryNo = value; }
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

        [ColumnAttribute(Name = "IsApproved", DataType = "Boolean")]
        public bool IsApproved
        {
            get { return _IsApproved; }
            set { _IsApproved = value; }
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
 
        [ColumnAttribute(Name = "ReceiveQty", DataType = "Double")]
        public double ReceiveQty
        {
            get { return _ReceiveQty; }
            set { _ReceiveQty = value; }
        }

        [ColumnAttribute(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }

        [ColumnAttribute(Name = "Price", DataType = "Decimal")]
        public decimal Price
        {
            get { return _Price; }
            set { _Price = value; }
        }

        [ColumnAttribute(Name = "Discount", DataType = "Decimal")]
        public decimal Discount
        {
            get { return _Discount; }
            set { _Discount = value; }
        }

        [ColumnAttribute(Name = "ConsignmentOrderNo", DataType = "String")]
        public string ConsignmentOrderNo
        {
            get { return _ConsignmentOrderNo; }
            set { _ConsignmentOrderNo = value; }
        }
        #endregion

        #region Properties
        /// <summary>
        /// Line value net of discount, rounded to a whole number: ReceiveQty × Price − Discount.
        /// Example: ReceiveQty 3, Price 1250.50 and Discount 100 give 3751.50 − 100 = 3651.50,
        /// which rounds to 3652. It has no setter and no ColumnAttribute, so the value is never
        /// read from the view.
        /// </summary>
        public decimal TotalPrice
        {
            get 
            {
                // Convert.ToDecimal(double) throws OverflowException when ReceiveQty is NaN,
                // infinite or beyond decimal range. A zero quantity gives a product of 0 and a
                // total equal to −Discount, rounded.
                decimal total = Convert.ToDecimal(ReceiveQty) * this.Price;
                // Discount is subtracted before rounding. Math.Round with no extra arguments
                // rounds midpoints to the nearest even integer, so 2.5 becomes 2 and 3.5 becomes
                // 4.
                return Math.Round(total - this.Discount);
            }
        }
        #endregion
    }
}
