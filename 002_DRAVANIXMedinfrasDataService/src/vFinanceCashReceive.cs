/*
 * Holds one record of payment data as plain properties. Each property is backed by a private field
 * and tagged with a ColumnAttribute whose Name repeats the property name and whose DataType names
 * its CLR type, under a Table attribute named vFinanceCashReceive. Two read-only sums,
 * TotalPiutang and TotalCards, are computed from those properties on every get and carry no
 * ColumnAttribute. No property validates or converts its input, so setters store exactly what they
 * receive. An unset string stays null, an unset decimal 0, an unset DateTime DateTime.MinValue and
 * Batal false.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// [Serializable] lets runtime serializers that honour it write the private fields by name, so
    /// renaming or retyping any field below changes the serialized shape of instances.
    /// </summary>
    [Serializable]
    [Table(Name = "vFinanceCashReceive")]
    public class vFinanceCashReceive
    {
        #region Private Members

        private string _APP;
        private string _NoBayar;
        private string _NoReg;
        private DateTime _TglBayar;
        private decimal _pembulatan;
        private string _NmPasien;
        private decimal _Bayar1;
        private decimal _Bayar2;
        private decimal _Bayar3;
        private decimal _Bayar4;
        private decimal _Bayar5;
        private decimal _DepositIn;
        private decimal _DepositOut;
        private decimal _ByrTransfer;
        private decimal _ByrOffset;
        private decimal _Disc;
        private decimal _DiskonTagihan;
        private decimal _PiutangPribadi;
        private decimal _PiutangInstansi;
        /// <summary>
        /// Batal has no effect on the totals below: TotalPiutang and TotalCards add amounts the
        /// same way whether it is true or false.
        /// </summary>
        private bool _Batal;
        private string _NmInstansi;
        private string _Pengedit;
        private string _NmTpDiskon;
        private string _UserName;
        private string _kode;
        private string _namadokter;
        private string _kasir;
        #endregion

        /// <summary>
        /// Adds PiutangInstansi and PiutangPribadi each time it is read; for example 150000 + 50000
        /// gives 200000. With both unset the result is 0, and a sum beyond the decimal range throws
        /// OverflowException, since decimal addition always checks for overflow.
        /// </summary>
        public decimal TotalPiutang
        {
            get
            {
                return PiutangInstansi + PiutangPribadi;
            }
        }

        /// <summary>
        /// Sums Bayar2 through Bayar5 and leaves out Bayar1; for example Bayar1 = 100000, Bayar2 =
        /// 20000, Bayar3 = 30000 and Bayar4 = Bayar5 = 0 yields 50000. DepositIn, ByrTransfer,
        /// ByrOffset and the discount amounts are not included either.
        /// </summary>
        public decimal TotalCards
        {
            get
            {
                return Bayar2 + Bayar3 + Bayar4 + Bayar5;
            }
        }

        #region Public Properties

        /// <summary>
        /// Every ColumnAttribute pairs a Name string with a DataType string matching the property's
        /// CLR type. Both are literals, so renaming or retyping a property leaves them unchanged
        /// unless they are edited too.
        /// </summary>
        [ColumnAttribute(Name = "APP", DataType = "String")]
        public string APP
        {
            get { return _APP; }
            set { _APP = value; }
        }

        [ColumnAttribute(Name = "NoBayar", DataType = "String")]
        public string NoBayar
        {
            get { return _NoBayar; }
            set { _NoBayar = value; }
        }

        [ColumnAttribute(Name = "NoReg", DataType = "String")]
        public string NoReg
        {
            get { return _NoReg; }
            set { _NoReg = value; }
        }

        [ColumnAttribute(Name = "TglBayar", DataType = "DateTime")]
        public DateTime TglBayar
        {
            get { return _TglBayar; }
            set { _TglBayar = value; }
        }

        [ColumnAttribute(Name = "pembulatan", DataType = "Decimal")]
        public decimal pembulatan
        {
            get { return _pembulatan; }
            set { _pembulatan = value; }
        }

        [ColumnAttribute(Name = "NmPasien", DataType = "String")]
        public string NmPasien
        {
            get { return _NmPasien; }
            set { _NmPasien = value; }
        }

        /// <summary>
        /// Bayar1 through Bayar5 are independent decimals, and only Bayar2 to Bayar5 feed
        /// TotalCards, so moving an amount between Bayar1 and the others changes that total.
        /// </summary>
        [ColumnAttribute(Name = "Bayar1", DataType = "Decimal")]
        public decimal Bayar1
        {
            get { return _Bayar1; }
            set { _Bayar1 = value; }
        }

        [ColumnAttribute(Name = "Bayar2", DataType = "Decimal")]
        public decimal Bayar2
        {
            get { return _Bayar2; }
            set { _Bayar2 = value; }
        }

        [ColumnAttribute(Name = "Bayar3", DataType = "Decimal")]
        public decimal Bayar3
        {
            get { return _Bayar3; }
            set { _Bayar3 = value; }
        }

        [ColumnAttribute(Name = "Bayar4", DataType = "Decimal")]
        public decimal Bayar4
        {
            get { return _Bayar4; }
            set { _Bayar4 = value; }
        }

        [ColumnAttribute(Name = "Bayar5", DataType = "Decimal")]
        public decimal Bayar5
        {
            get { return _Bayar5; }
            set { _Bayar5 = value; }
        }

        [ColumnAttribute(Name = "DepositIn", DataType = "Decimal")]
        public decimal DepositIn
        {
            get { return _DepositIn; }
            set { _DepositIn = value; }
        }

        [ColumnAttribute(Name = "DepositOut", DataType = "Decimal")]
        public decimal DepositOut
        {
            get { return _DepositOut; }
            set { _DepositOut = value; }
        }

        [ColumnAttribute(Name = "ByrTransfer", DataType = "Decimal")]
        public decimal ByrTransfer
        {
            get { return _ByrTransfer; }
            set { _ByrTransfer = value; }
        }

        [ColumnAttribute(Name = "ByrOffset", DataType = "Decimal")]
        public decimal ByrOffset
        {
            get { return _ByrOffset; }
            set { _ByrOffset = value; }
        }

        [ColumnAttribute(Name = "Disc", DataType = "Decimal")]
        public decimal Disc
        {
            get { return _Disc; }
            set { _Disc = value; }
        }

        [ColumnAttribute(Name = "DiskonTagihan", DataType = "Decimal")]
        public decimal DiskonTagihan
        {
            get { return _DiskonTagihan; }
            set { _DiskonTagihan = value; }
        }

        /// <summary>
        /// PiutangPribadi and PiutangInstansi are the two inputs of TotalPiutang; a change through
        /// either setter shows on the next read of that sum, since nothing is cached.
        /// </summary>
        [ColumnAttribute(Name = "PiutangPribadi", DataType = "Decimal")]
        public decimal PiutangPribadi
        {
            get { return _PiutangPribadi; }
            set { _PiutangPribadi = value; }
        }

        [ColumnAttribute(Name = "PiutangInstansi", DataType = "Decimal")]
        public decimal PiutangInstansi
        {
            get { return _PiutangInstansi; }
            set { _PiutangInstansi = value; }
        }

        [ColumnAttribute(Name = "Batal", DataType = "Boolean")]
        public bool Batal
        {
            get { return _Batal; }
            set { _Batal = value; }
        }

        [ColumnAttribute(Name = "NmInstansi", DataType = "String")]
        public string NmInstansi
        {
            get { return _NmInstansi; }
            set { _NmInstansi = value; }
        }

        [ColumnAttribute(Name = "Pengedit", DataType = "String")]
        public string Pengedit
        {
            get { return _Pengedit; }
            set { _Pengedit = value; }
        }

        [ColumnAttribute(Name = "NmTpDiskon", DataType = "String")]
        public string NmTpDiskon
        {
            get { return _NmTpDiskon; }
            set { _NmTpDiskon = value; }
        }

        [ColumnAttribute(Name = "UserName", DataType = "String")]
        public string UserName
        {
            get { return _UserName; }
            set { _UserName = value; }
        }

        [ColumnAttribute(Name = "kode", DataType = "String")]
        public string kode
        {
            get { return _kode; }
            set { _kode = value; }
        }

        [ColumnAttribute(Name = "namadokter", DataType = "String")]
        public string namadokter
        {
            get { return _namadokter; }
            set { _namadokter = value; }
        }

        [ColumnAttribute(Name = "kasir", DataType = "String")]
        public string kasir
        {
            get { return _kasir; }
            set { _kasir = value; }
        }
        #endregion
    }
}
