/*
 * Holds one row of the vPharmacyPurchaseOrderReceived table named in its Table attribute. Each row
 * pairs an order's number, dates, quantity and unit with a receipt's number, date, quantity and
 * unit for one item and supplier. Every property is a plain get/set over its private field, with a
 * Column attribute naming the column and its DataType. Nothing is derived in the class, so the
 * durations and the outstanding flag are exactly the values that were set.
 */
using System;
using System.Data.Common;
using System.Management;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    #region vPharmacyPurchaseOrderReceived
	
    [Serializable]
    [DRAVANIX.Data.Core.Dal.Table(Name="vPharmacyPurchaseOrderReceived")]
    public partial class vPharmacyPurchaseOrderReceived
    {
        #region Private Members
        /// <summary>
        /// Each field backs one Column-attributed property. Value-type fields such as the dates,
        /// quantities, durations and flag hold their defaults (DateTime.MinValue, 0, false) until
        /// set, which cannot be told apart from real zero values.
        /// </summary>
        private string _PurchaseOrderNo;
        private DateTime _PurchaseOrderDate;
        /// <summary>
        /// Each DateTime column has a matching Text column stored separately; setting one never
        /// updates the other.
        /// </summary>
        private string _PurchaseOrderDateText;
        private DateTime _PurchaseOrderDeliveryDate;
        private string _PurchaseOrderDeliveryDateText;
        private string _SupplierCode;
        private string _SupplierName;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// PurchaseOrderQty is in PurchaseOrderUnit and PurchaseReceiveQty is in
        /// PurchaseReceiveUnit. The class does no unit conversion, so the two quantities are
        /// comparable only when the units match.
        /// </summary>
        private double _PurchaseOrderQty;
        private string _PurchaseOrderUnit;
        /// <summary>
        /// PurchaseReceiveNo and the receive date, quantity and unit describe the receipt side of
        /// the row, alongside the order fields above.
        /// </summary>
        private string _PurchaseReceiveNo;
        private DateTime _PurchaseReceiveDate;
        private string _PurchaseReceiveDateText;
        private double _PurchaseReceiveQty;
        private string _PurchaseReceiveUnit;
        /// <summary>
        /// DurationByOrderDate and DurationByDeliveryDate are stored Int32 columns, not computed
        /// from the dates here, so changing PurchaseReceiveDate does not change them.
        /// </summary>
        private int _DurationByOrderDate;
        private int _DurationByDeliveryDate;
        /// <summary>
        /// IsOutstanding is likewise a stored Boolean, independent of the quantities held in this
        /// object.
        /// </summary>
        private bool _IsOutstanding;
        #endregion

        /// <summary>
        /// Column Name and DataType are given as strings separate from the property's C# type, so
        /// renaming or retyping the property is not carried into the attribute.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseOrderNo", DataType="String")]
        public string PurchaseOrderNo
        {
            get { return _PurchaseOrderNo; }
            set { _PurchaseOrderNo = value; }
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
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseOrderDeliveryDate", DataType="DateTime")]
        public DateTime PurchaseOrderDeliveryDate
        {
            get { return _PurchaseOrderDeliveryDate; }
            set { _PurchaseOrderDeliveryDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseOrderDeliveryDateText", DataType="String")]
        public string PurchaseOrderDeliveryDateText
        {
            get { return _PurchaseOrderDeliveryDateText; }
            set { _PurchaseOrderDeliveryDateText = value; }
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
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseOrderQty", DataType="Double")]
        public double PurchaseOrderQty
        {
            get { return _PurchaseOrderQty; }
            set { _PurchaseOrderQty = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseOrderUnit", DataType="String")]
        public string PurchaseOrderUnit
        {
            get { return _PurchaseOrderUnit; }
            set { _PurchaseOrderUnit = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseReceiveNo", DataType="String")]
        public string PurchaseReceiveNo
        {
            get { return _PurchaseReceiveNo; }
            set { _PurchaseReceiveNo = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseReceiveDate", DataType="DateTime")]
        public DateTime PurchaseReceiveDate
        {
            get { return _PurchaseReceiveDate; }
            set { _PurchaseReceiveDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseReceiveDateText", DataType="String")]
        public string PurchaseReceiveDateText
        {
            get { return _PurchaseReceiveDateText; }
            set { _PurchaseReceiveDateText = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseReceiveQty", DataType="Double")]
        public double PurchaseReceiveQty
        {
            get { return _PurchaseReceiveQty; }
            set { _PurchaseReceiveQty = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="PurchaseReceiveUnit", DataType="String")]
        public string PurchaseReceiveUnit
        {
            get { return _PurchaseReceiveUnit; }
            set { _PurchaseReceiveUnit = value; }
        }
        /// <summary>
        /// Durations use DataType Int32 with an int property, so they hold whole numbers only.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.Column(Name="DurationByOrderDate", DataType="Int32")]
        public int DurationByOrderDate
        {
            get { return _DurationByOrderDate; }
            set { _DurationByOrderDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="DurationByDeliveryDate", DataType="Int32")]
        public int DurationByDeliveryDate
        {
            get { return _DurationByDeliveryDate; }
            set { _DurationByDeliveryDate = value; }
        }
        [DRAVANIX.Data.Core.Dal.Column(Name="IsOutstanding", DataType="Boolean")]
        public bool IsOutstanding
        {
            get { return _IsOutstanding; }
            set { _IsOutstanding = value; }
        }
        
    }
    
    #endregion
}
