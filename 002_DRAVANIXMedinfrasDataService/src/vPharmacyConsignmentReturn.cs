/*
 * Holds one row of the vPharmacyConsignmentReturn database view: a consignment return header with
 * supplier, warehouse, location and approval flag, repeated with one returned item line. The Table
 * and Column attributes name the view and its columns, and every stored property is a plain
 * get/set over a private field. Four read-only members form a chain evaluated on each read: Total
 * feeds Priceafterdisc, which feeds both Pajak and FinalPrice. Changing ReturQty, Price, Discount
 * or IsVAT therefore changes all of them at once. None of these results is rounded.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vPharmacyConsignmentReturn")]
    public class vPharmacyConsignmentReturn
    {
        #region Private members
        private string _ConsignmentReturnNo;
        private DateTime _ConsignmentReturnDate;
        private string _ConsignmentReturnDateText;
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
        /// Double quantity, converted to decimal in Total. Convert.ToDecimal throws
        /// OverflowException for NaN, infinity or values beyond decimal range.
        /// </summary>
        private double _ReturQty;
        private string _Unit;
        private decimal _Price;
        /// <summary>
        /// An absolute amount subtracted once from the line total in Priceafterdisc, not a
        /// percentage.
        /// </summary>
        private decimal _Discount;
        /// <summary>
        /// Only switches Pajak between 10 percent of the discounted amount and zero.
        /// </summary>
        private bool _IsVAT;
        #endregion

        #region Public property
        [ColumnAttribute(Name = "ConsignmentReturnNo", DataType = "String")]
        public string ConsignmentReturnNo
        {
            get { return _ConsignmentReturnNo; }
            set { _ConsignmentReturnNo = value; }
        }

        [ColumnAttribute(Name = "ConsignmentReturnDate", DataType = "DateTime")]
        public DateTime ConsignmentReturnDate
        {
            get { return _ConsignmentReturnDate; }
            set { _ConsignmentReturnDate = value; }
        }

        [ColumnAttribute(Name = "ConsignmentReturnDateText", DataType = "String")]
        public string ConsignmentReturnDateText
        {
            get { return _ConsignmentReturnDateText; }
            set { _ConsignmentReturnDateText = value; }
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

        [ColumnAttribute(Name = "ReturQty", DataType = "Double")]
        public double ReturQty
        {
            get { return _ReturQty; }
            set { _ReturQty = value; }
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

        [ColumnAttribute(Name = "IsVAT", DataType = "Boolean")]
        public bool IsVAT
        {
            get { return _IsVAT; }
            set { _IsVAT = value; }
        }
        #endregion

        #region hitung total
        /// <summary>
        /// Gross line value ReturQty × Price, before discount and tax, with no rounding.
        /// </summary>
        public decimal Total
        {
            get
            {
                return Convert.ToDecimal(this.ReturQty) * this.Price;
            }
        }

        /// <summary>
        /// Total minus the flat Discount. A Discount larger than Total gives a negative value,
        /// which Pajak and FinalPrice then carry through.
        /// </summary>
        public decimal Priceafterdisc
        {
            get
            {
                return this.Total - this.Discount;
            }
        }

        public decimal Pajak
        {
            get
            {
                if (this.IsVAT)
                {
                    // Fixed 10 percent of the discounted amount. It is taken after Discount, so
                    // tax is never charged on the discounted part; for example, Priceafterdisc
                    // 9000 gives 900.
                    return 10m * this.Priceafterdisc / 100m;
                }
                else 
                {
                    return 0m;
                }
            }
        }
        /// <summary>
        /// Discounted amount plus tax. Example: ReturQty 4, Price 2500, Discount 1000 and IsVAT
        /// true give Total 10000, Priceafterdisc 9000, Pajak 900 and FinalPrice 9900. With IsVAT
        /// false, FinalPrice is 9000.
        /// </summary>
        public decimal FinalPrice 
        {
            get {
                return this.Priceafterdisc + this.Pajak;
            }
        }
        #endregion
    }
}
