/*
 * Holds one row of the vPharmacyDirectPurchase database view: a direct purchase header (number,
 * dates, supplier, warehouse, location, header VAT rate, updater) repeated with one purchased item
 * line. Stored properties are plain get/set pairs over private fields named by the Table and
 * Column attributes. Two read-only members compute money in decimal from the double columns.
 * DiscAmount turns DiscountPerc into an amount, and ItemTotalValue subtracts it and adds tax at
 * HeaderVAT percent when the line's IsVAT is set. Neither result is rounded.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vPharmacyDirectPurchase")]
    public class vPharmacyDirectPurchase
    {
        #region Private members
        private string _DirectPurchaseNo;
        private DateTime _DirectPurchaseDate;
        private string _DirectPurchaseDateText;
        private string _SupplierCode;
        private string _SupplierName;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        /// <summary>
        /// A percentage, applied per line by ItemTotalValue only when that line's IsVAT is true; 10
        /// means 10 percent.
        /// </summary>
        private double _HeaderVAT;
        private string _Updater;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// Price and Qty are double here, so both pass through Convert.ToDecimal, which throws
        /// OverflowException for NaN, infinity or out-of-range values.
        /// </summary>
        private double _Price;
        private string _Unit;
        private double _Qty;
        /// <summary>
        /// A percentage of Qty × Price, turned into an amount by DiscAmount. 0 means no discount,
        /// and 100 reduces the line to zero before tax.
        /// </summary>
        private double _DiscountPerc;
        private bool _IsVAT;
        #endregion

        #region Public property
        [ColumnAttribute(Name = "DirectPurchaseNo", DataType = "String")]
        public string DirectPurchaseNo
        {
            get { return _DirectPurchaseNo; }
            set { _DirectPurchaseNo = value; }
        }

        [ColumnAttribute(Name = "DirectPurchaseDate", DataType = "DateTime")]
        public DateTime DirectPurchaseDate
        {
            get { return _DirectPurchaseDate; }
            set { _DirectPurchaseDate = value; }
        }

        [ColumnAttribute(Name = "DirectPurchaseDateText", DataType = "String")]
        public string DirectPurchaseDateText
        {
            get { return _DirectPurchaseDateText; }
            set { _DirectPurchaseDateText = value; }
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

        [ColumnAttribute(Name = "HeaderVAT", DataType = "Double")]
        public double HeaderVAT
        {
            get { return _HeaderVAT; }
            set { _HeaderVAT = value; }
        }


        [ColumnAttribute(Name = "Updater", DataType = "String")]
        public string Updater
        {
            get { return _Updater; }
            set { _Updater = value; }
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

        [ColumnAttribute(Name = "Price", DataType = "Double")]
        public double Price
        {
            get { return _Price; }
            set { _Price = value; }
        }

        [ColumnAttribute(Name = "Unit", DataType = "String")]
        public string Unit
        {
            get { return _Unit; }
            set { _Unit = value; }
        }

        [ColumnAttribute(Name = "Qty", DataType = "Double")]
        public double Qty
        {
            get { return _Qty; }
            set { _Qty = value; }
        }

        [ColumnAttribute(Name = "DiscountPerc", DataType = "Double")]
        public double DiscountPerc
        {
            get { return _DiscountPerc; }
            set { _DiscountPerc = value; }
        }

        [ColumnAttribute(Name = "IsVAT", DataType = "Boolean")]
        public bool IsVAT
        {
            get { return _IsVAT; }
            set { _IsVAT = value; }
        }

        #endregion

        #region Properties
        /// <summary>
        /// Net line value with tax: (Qty × Price − DiscAmount) × (1 + vat/100). Example: Qty 10,
        /// Price 5000, DiscountPerc 5, HeaderVAT 10 and IsVAT true give 50000 − 2500 = 47500, plus
        /// 4750 tax, for 52250. With IsVAT false the result is 47500.
        /// </summary>
        public decimal ItemTotalValue
        {
            get
            {
                decimal result = Convert.ToDecimal(Qty) * Convert.ToDecimal(Price) - DiscAmount;
                decimal vat;
                if (IsVAT)
                    vat = Convert.ToDecimal(HeaderVAT);
                else
                    vat = 0;
                // Tax is computed on the already discounted amount, so the discount also lowers
                // the tax.
                result += ((vat * result) / 100);
                return result;
            }
        }
        public decimal DiscAmount
        {
            // Percent applied to the gross line: DiscountPerc × (Qty × Price) / 100. With Qty 10,
            // Price 5000 and DiscountPerc 5 this is 2500. It is recomputed on each read and used
            // by ItemTotalValue.
            get { return Convert.ToDecimal(DiscountPerc) * (Convert.ToDecimal(Qty) * Convert.ToDecimal(Price)) / 100; }
        }
        #endregion
    }
}
