/*
 * Holds one direct-purchase line joined with its header: purchase number and date, supplier,
 * warehouse, location, header VAT rate, and the item with its price, quantity, discount percentage
 * and VAT flag. Mapped members are plain get/set pairs, and three unmapped properties derive money
 * values from them on every read. DiscAmount takes DiscountPerc percent of Qty × Price.
 * ItemTotalValue subtracts that amount and adds HeaderVAT percent when IsVAT is set, and
 * TotalPrice repeats the same arithmetic in its own local steps. Because they are recomputed, a
 * change to Price, Qty, DiscountPerc, HeaderVAT or IsVAT changes all three at once.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [TableAttribute(Name = "vGeneralLogisticDirectPurchase")]
    [System.Serializable()]
    public class vGeneralLogisticDirectPurchase
    {
        #region Members

        private string _DirectPurchaseNo;
        private DateTime _DirectPurchaseDate;
        /// <summary>
        /// The date and its text form are separate columns, so setting one does not update the
        /// other.
        /// </summary>
        private string _DirectPurchaseDateText;
        private string _SupplierCode;
        private string _SupplierName;
        private string _WarehouseCode;
        private string _WarehouseName;
        private string _LocationCode;
        private string _LocationName;
        /// <summary>
        /// HeaderVAT is a percentage (11 means 11%), divided by 100 in TotalPrice and
        /// ItemTotalValue and applied only while IsVAT is true.
        /// </summary>
        private double _HeaderVAT;
        private string _Updater;
        private string _ItemCode;
        private string _ItemName;
        private double _Price;
        private string _Unit;
        private double _Qty;
        private double _DiscountPerc;
        /// <summary>
        /// IsVAT controls whether HeaderVAT is added; when it is false, both totals equal the
        /// discounted amount.
        /// </summary>
        private bool _IsVAT;
        
        #endregion

        #region Public Property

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
        #region Non Public Property

        /// <summary>
        /// TotalPrice has no ColumnAttribute, so it is not paired with a column, and its value
        /// comes only from the getter below.
        /// </summary>
        public decimal TotalPrice
        {
            get
            {

                decimal TotalPembelian = 0;
                decimal TotalPlusVAT = 0;
                decimal TotalDiscount = 0;
                decimal TotalHarga = 0;
                // Each double is turned into decimal before any arithmetic, so the sums run in
                // decimal. Convert.ToDecimal throws OverflowException for NaN, infinity or a value
                // beyond decimal's range.
                decimal hargaSatuan = Convert.ToDecimal(_Price);
                decimal jumlahBarang = Convert.ToDecimal(_Qty);
                TotalHarga = hargaSatuan * jumlahBarang;
                TotalDiscount = Convert.ToDecimal(_DiscountPerc) / 100 * TotalHarga;
                TotalPembelian = TotalHarga - TotalDiscount;
                // VAT is taken on the amount after discount, not on the gross. Example: Price
                // 2,000, Qty 3 and DiscountPerc 5 give 6,000 − 300 = 5,700, and HeaderVAT 10 adds
                // 570, for 6,270.
                decimal nilaiVAT = Convert.ToDecimal(_HeaderVAT) / 100 * TotalPembelian;

                if (_IsVAT)
                    TotalPlusVAT = TotalPembelian + nilaiVAT;
                else
                    TotalPlusVAT = TotalPembelian;

                return TotalPlusVAT;
            }

            // Values written to TotalPrice are discarded, and the getter always recomputes from
            // the mapped fields.
            set
            {
            }
        }

        /// <summary>
        /// Not mapped, and recomputed on every read. It starts from the same discounted amount as
        /// TotalPrice, and with IsVAT set it adds the HeaderVAT percentage, as TotalPrice does.
        /// Example: 45,000 at 11% becomes 49,950.
        /// </summary>
        public decimal ItemTotalValue
        {
            get
            {
                decimal result = (Convert.ToDecimal(this.Qty) * Convert.ToDecimal(this.Price)) - this.DiscAmount;
                decimal vat;
                if (this.IsVAT)
                    vat = Convert.ToDecimal(this.HeaderVAT);
                else
                    vat = 0;
                // With IsVAT false, vat is 0, so this adds nothing and the result stays at the
                // discounted amount.
                result += (vat * result) / 100;
                return result;
            }
        }

        /// <summary>
        /// DiscAmount is DiscountPerc percent of the gross Qty × Price, for example 5% of 6,000 =
        /// 300, and ItemTotalValue subtracts it before adding VAT.
        /// </summary>
        public decimal DiscAmount {
            get
            {
                return (Convert.ToDecimal(this.DiscountPerc) * (Convert.ToDecimal(this.Qty) * Convert.ToDecimal(this.Price))) / 100;
            }
        }
        #endregion 
        #endregion
    }
}
