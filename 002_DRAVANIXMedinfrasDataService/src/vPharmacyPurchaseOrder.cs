/*
 * Holds one row of the vPharmacyPurchaseOrder table named in its Table attribute, with each
 * Column-attributed property a plain get/set over its private field. TotalPrice derives the line
 * total from OrderQty, Price and two percentage discounts, taking the second discount from what
 * remains after the first. Vat exposes the ppn column only when isppn is set. Both derived values
 * are recomputed from the stored fields on every read.
 */
using System;
using System.Data.Common;
using System.Management;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    #region vPharmacyPurchaseOrder
	
    [Serializable]
    [DRAVANIX.Data.Core.Dal.Table(Name="vPharmacyPurchaseOrder")]
    public partial class vPharmacyPurchaseOrder
    {
        #region Private Members
        private string _PurchaseOrderNo;
        private string _SupplierCode;
        private string _SupplierName;
        /// <summary>
        /// PurchaseOrderDate and OrderDeliveryDate each have a separate Text column; neither pair
        /// is kept in step here.
        /// </summary>
        private DateTime _PurchaseOrderDate;
        private string _PurchaseOrderDateText;
        private DateTime _OrderDeliveryDate;
        private string _OrderDeliveryDateText;
        private string _PurchaseRequestNo;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// OrderQty and both discount percentages are doubles, while Price, DiscountFinal and
        /// DownPayment are decimals, so TotalPrice converts the doubles before mixing them.
        /// </summary>
        private double _OrderQty;
        private string _Unit;
        private decimal _Price;
        private double _Discount1;
        private double _Discount2;
        /// <summary>
        /// DiscountFinal and DownPayment are stored only; TotalPrice reads neither.
        /// </summary>
        private decimal _DiscountFinal;
        private string _PurchaseOrderStatusCode;
        private string _PurchaseOrderStatus;
        private decimal _DownPayment;
        private string _VoucherNo;
        /// <summary>
        /// isppn decides whether Vat returns ppn or zero.
        /// </summary>
        private bool _isppn;
        private double _ppn;
        #endregion

        /// <summary>
        /// Each Column attribute names its column and DataType as strings; isppn and ppn keep their
        /// lowercase spelling in both the property and the attribute.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseOrderNo", DataType="String")]
        public string PurchaseOrderNo
        {
            get { return _PurchaseOrderNo; }
            set { _PurchaseOrderNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="SupplierCode", DataType="String")]
        public string SupplierCode
        {
            get { return _SupplierCode; }
            set { _SupplierCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="SupplierName", DataType="String")]
        public string SupplierName
        {
            get { return _SupplierName; }
            set { _SupplierName = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseOrderDate", DataType="DateTime")]
        public DateTime PurchaseOrderDate
        {
            get { return _PurchaseOrderDate; }
            set { _PurchaseOrderDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseOrderDateText", DataType="String")]
        public string PurchaseOrderDateText
        {
            get { return _PurchaseOrderDateText; }
            set { _PurchaseOrderDateText = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="OrderDeliveryDate", DataType="DateTime")]
        public DateTime OrderDeliveryDate
        {
            get { return _OrderDeliveryDate; }
            set { _OrderDeliveryDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="OrderDeliveryDateText", DataType="String")]
        public string OrderDeliveryDateText
        {
            get { return _OrderDeliveryDateText; }
            set { _OrderDeliveryDateText = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseRequestNo", DataType="String")]
        public string PurchaseRequestNo
        {
            get { return _PurchaseRequestNo; }
            set { _PurchaseRequestNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="ItemCode", DataType="String")]
        public string ItemCode
        {
            get { return _ItemCode; }
            set { _ItemCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="ItemName", DataType="String")]
        public string ItemName
        {
            get { return _ItemName; }
            set { _ItemName = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="OrderQty", DataType="Double")]
        public double OrderQty
        {
            get { return _OrderQty; }
            set { _OrderQty = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="Unit", DataType="String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="Price", DataType="Decimal")]
        public decimal Price
        {
            get { return _Price; }
            set { _Price = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="Discount1", DataType="Double")]
        public double Discount1
        {
            get { return _Discount1; }
            set { _Discount1 = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="Discount2", DataType="Double")]
        public double Discount2
        {
            get { return _Discount2; }
            set { _Discount2 = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="DiscountFinal", DataType="Decimal")]
        public decimal DiscountFinal
        {
            get { return _DiscountFinal; }
            set { _DiscountFinal = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseOrderStatusCode", DataType="String")]
        public string PurchaseOrderStatusCode
        {
            get { return _PurchaseOrderStatusCode; }
            set { _PurchaseOrderStatusCode = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseOrderStatus", DataType="String")]
        public string PurchaseOrderStatus
        {
            get { return _PurchaseOrderStatus; }
            set { _PurchaseOrderStatus = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="DownPayment", DataType="Decimal")]
        public decimal DownPayment
        {
            get { return _DownPayment; }
            set { _DownPayment = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="VoucherNo", DataType="String")]
        public string VoucherNo
        {
            get { return _VoucherNo; }
            set { _VoucherNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="isppn", DataType="Boolean")]
        public bool isppn
        {
            get { return _isppn; }
            set { _isppn = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="ppn", DataType="Double")]
        public double ppn
        {
            get { return _ppn; }
            set { _ppn = value; }
        }
		
		/// <summary>
		/// Line total after two cascaded percentage discounts, rounded to a whole amount. Quantity
		/// 10 at price 1500 with Discount1 10 and Discount2 5 gives 15000, less 1500 to 13500, less
		/// 675 to 12825.
		/// </summary>
		public decimal TotalPrice
		{
			get
			{
				// Convert.ToDecimal throws OverflowException when a double is NaN, infinite or
				// beyond the decimal range, so such an OrderQty or discount fails on read.
				decimal totBasePrice = Convert.ToDecimal(this.OrderQty) * this.Price;
				decimal discount1 = ( Convert.ToDecimal(this.Discount1) * totBasePrice )/100;
				decimal totAfterDisc1 = totBasePrice - discount1;
				// Discount2 is taken from the amount already reduced by Discount1, so 10% then 5%
				// removes 14.5% in all, not 15%.
				decimal discount2 = (Convert.ToDecimal(this.Discount2) * totAfterDisc1) / 100;
				// Math.Round on a decimal rounds to zero places with round-half-to-even, so
				// 12824.5 becomes 12824 and 12825.5 becomes 12826. Intermediate values are not
				// rounded.
				return Math.Round(totAfterDisc1 - discount2);
			}
		}
		
		/// <summary>
		/// Returns the stored ppn converted to decimal when isppn is true, and zero otherwise. It
		/// is the stored value itself, not multiplied by TotalPrice, and Convert.ToDecimal can
		/// throw here as in TotalPrice.
		/// </summary>
		public decimal Vat
		{
			get
			{
				if (this.isppn)
				{
					return Convert.ToDecimal(ppn);
				}
				else
				{
					return 0;
				}
			}
		}
        
    }
    
    #endregion
}
