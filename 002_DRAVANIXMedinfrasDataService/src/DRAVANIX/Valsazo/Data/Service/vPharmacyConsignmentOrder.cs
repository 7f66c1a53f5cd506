/*
 * Holds one row of the vPharmacyConsignmentOrder view, with each private field backing a property
 * tagged with its column name and data type. It also adds TotalPrice, a read-only value that turns
 * OrderQty, Price and DiscountPc into a rounded net amount on every read. Unassigned dates are
 * DateTime.MinValue and unassigned strings are null.
 */
using System;

namespace DRAVANIX.Valsazo.Data.Service
{
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vPharmacyConsignmentOrder")]
    public class vPharmacyConsignmentOrder
    {
        #region Private Members, property prototype: TABLE COLUMN NAME
        private string _ConsignmentOrderNo;
        private DateTime _ConsignmentOrderDate; 
        /// <summary>
        /// The Text companions are independent strings mapped from their own columns. Setting
        /// ConsignmentOrderDate does not update ConsignmentOrderDateText, and the same holds for
        /// the delivery date pair.
        /// </summary>
        private string _ConsignmentOrderDateText;
        private DateTime _OrderDeliveryDate;
        private string _OrderDeliveryDateText;
        private string _SupplierCode;
        private string _SupplierName;
        /// <summary>
        /// IsApproved is a bool here, whereas vOutpatientTransaction stores its IsApproved as
        /// Int32.
        /// </summary>
        private bool _IsApproved;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// OrderQty and DiscountPc are double while Price is decimal. That mismatch is why
        /// TotalPrice converts the doubles before multiplying.
        /// </summary>
        private double _OrderQty;
        private string _Unit;
        private decimal _Price;
        private double _DiscountPc;
        #endregion

        #region Public Property
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ConsignmentOrderNo", DataType = "String")]
        public string ConsignmentOrderNo
        {
            get { return this._ConsignmentOrderNo; }
            set { this._ConsignmentOrderNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ConsignmentOrderDate", DataType = "DateTime")]
        public DateTime ConsignmentOrderDate
        {
            get { return this._ConsignmentOrderDate; }
            set { this._ConsignmentOrderDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ConsignmentOrderDateText", DataType = "String")]
        public string ConsignmentOrderDateText
        {
            get { return this._ConsignmentOrderDateText; }
            set { this._ConsignmentOrderDateText = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "OrderDeliveryDate", DataType = "DateTime")]
        public DateTime OrderDeliveryDate
        {
            get { return this._OrderDeliveryDate; }
            set { this._OrderDeliveryDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "OrderDeliveryDateText", DataType = "String")]
        public string OrderDeliveryDateText
        {
            get { return this._OrderDeliveryDateText; }
            set { this._OrderDeliveryDateText = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SupplierCode", DataType = "String")]
        public string SupplierCode
        {
            get { return this._SupplierCode; }
            set { this._SupplierCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SupplierName", DataType = "String")]
        public string SupplierName
        {
            get { return this._SupplierName; }
            set { this._SupplierName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsApproved", DataType = "Boolean")]
        public bool IsApproved
        {
            get { return this._IsApproved; }
            set { this._IsApproved = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get { return this._ItemCode; }
            set { this._ItemCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get { return this._ItemName; }
            set { this._ItemName = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "OrderQty", DataType = "Double")]
        public double OrderQty
        {
            get { return this._OrderQty; }
            set { this._OrderQty = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return this._Unit; }
            set { this._Unit = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Price", DataType = "Decimal")]
        public decimal Price
        {
            get { return this._Price; }
            set { this._Price = value; }
        }
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DiscountPc", DataType = "Double")]
        public double DiscountPc
        {
            get { return this._DiscountPc; }
            set { this._DiscountPc = value; }
        }

        /// <summary>
        /// Has no setter and no ColumnAttribute, unlike every other property here. It is recomputed
        /// from the current field values each time it is read.
        /// </summary>
        public decimal TotalPrice
        {
            get
            {
                // Convert.ToDecimal turns the double quantity into a decimal so it can be
                // multiplied by the decimal Price. It throws OverflowException if OrderQty is NaN,
                // infinite or outside decimal's range.
                decimal totalAmount = Convert.ToDecimal(this.OrderQty) * this.Price;
                // DiscountPc is treated as a percentage. With OrderQty 3, Price 12500 and
                // DiscountPc 10, totalAmount is 37500 and discountAmount is 10 × 37500 / 100 =
                // 3750. Nothing clamps the percentage, so a value above 100 gives a negative
                // result.
                decimal discountAmount = Convert.ToDecimal(this.DiscountPc) * totalAmount / 100;
                // Math.Round on a decimal with no digits argument rounds to a whole number using
                // banker's rounding. So 37500 − 3750 = 33750 stays 33750, while a net of 10.5
                // becomes 10 and 11.5 becomes 12.
                return Math.Round(totalAmount - discountAmount);
            }
        }
        #endregion
    }
}
