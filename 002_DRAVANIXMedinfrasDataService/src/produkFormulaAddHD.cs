/*
 * Declares eight serializable row classes, each with a TableAttribute naming its table and a
 * ColumnAttribute on every field-backed property that gives a column name and a data type string.
 * Most members are plain get/set pairs over private fields, with no validation, so whatever is
 * assigned, including null strings, is returned unchanged. Only vFinanceLoanDueDate,
 * vFinanceLoanMutation and vFinanceOutstandingPatient add read-only totals. These carry no
 * ColumnAttribute and are recomputed from the stored fields on every read. The classes do not
 * reference one another, share no state and need no particular order of calls.
 */
using System;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// One row with amount columns, plus four read-only sums layered on them: TCN, Tdisc and
    /// TMaterai each add two columns, and Total combines all three with Jumlah and PPN. Nothing is
    /// cached, so assigning any amount changes the next read of Total. Because of [Serializable],
    /// the serialized form holds the private backing fields, not the derived totals, which are
    /// rebuilt from those fields after deserialization.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vFinanceLoanDueDate")]
    public class vFinanceLoanDueDate
    {

        /// <summary>
        /// String backing fields start as null and decimal ones as 0 until a setter runs, so a row
        /// whose amounts were never assigned yields a Total of 0.
        /// </summary>
        private string _status;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "status", DataType = "String")]
        public string status
        {
            get
            {
                return _status;
            }
            set
            {
                _status = value;
            }
        }

        private string _novoucher;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "novoucher", DataType = "String")]
        public string novoucher
        {
            get
            {
                return _novoucher;
            }
            set
            {
                _novoucher = value;
            }
        }

        /// <summary>
        /// DateTime is a value type, so an unassigned voucher date reads as DateTime.MinValue
        /// rather than null; code that needs to detect a missing date has to compare against that
        /// value.
        /// </summary>
        private DateTime _tglvoucher;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "tglvoucher", DataType = "DateTime")]
        public DateTime tglvoucher
        {
            get
            {
                return _tglvoucher;
            }
            set
            {
                _tglvoucher = value;
            }
        }

        /// <summary>
        /// Stored independently of tglvoucher; no member here checks that the due date falls after
        /// the voucher date or computes the gap between them.
        /// </summary>
        private DateTime _duedate;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "duedate", DataType = "DateTime")]
        public DateTime duedate
        {
            get
            {
                return _duedate;
            }
            set
            {
                _duedate = value;
            }
        }

        private string _kdsupplier;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "kdsupplier", DataType = "String")]
        public string kdsupplier
        {
            get
            {
                return _kdsupplier;
            }
            set
            {
                _kdsupplier = value;
            }
        }

        private string _namasupplier;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "namasupplier", DataType = "String")]
        public string namasupplier
        {
            get
            {
                return _namasupplier;
            }
            set
            {
                _namasupplier = value;
            }
        }

        private string _kdgudang;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "kdgudang", DataType = "String")]
        public string kdgudang
        {
            get
            {
                return _kdgudang;
            }
            set
            {
                _kdgudang = value;
            }
        }

        private string _kdlokasi;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "kdlokasi", DataType = "String")]
        public string kdlokasi
        {
            get
            {
                return _kdlokasi;
            }
            set
            {
                _kdlokasi = value;
            }
        }

        private string _nmlokasi;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "nmlokasi", DataType = "String")]
        public string nmlokasi
        {
            get
            {
                return _nmlokasi;
            }
            set
            {
                _nmlokasi = value;
            }
        }

        private string _noterima;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "noterima", DataType = "String")]
        public string noterima
        {
            get
            {
                return _noterima;
            }
            set
            {
                _noterima = value;
            }
        }

        /// <summary>
        /// Jumlah is the base amount that Total starts from before PPN and the stamp amounts are
        /// added and the discounts and credit notes are taken off.
        /// </summary>
        private decimal _Jumlah;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Jumlah", DataType = "Decimal")]
        public decimal Jumlah
        {
            get
            {
                return _Jumlah;
            }
            set
            {
                _Jumlah = value;
            }
        }

        /// <summary>
        /// Disc_Dt and Disc_Hd are kept as separate columns and only meet in Tdisc, which Total
        /// then subtracts as a whole.
        /// </summary>
        private decimal _Disc_Dt;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Disc_Dt", DataType = "Decimal")]
        public decimal Disc_Dt
        {
            get
            {
                return _Disc_Dt;
            }
            set
            {
                _Disc_Dt = value;
            }
        }

        private decimal _Disc_Hd;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Disc_Hd", DataType = "Decimal")]
        public decimal Disc_Hd
        {
            get
            {
                return _Disc_Hd;
            }
            set
            {
                _Disc_Hd = value;
            }
        }

        /// <summary>
        /// PPN is added to Total directly, while PPN_CN further down goes the other way as part of
        /// the TCN deduction.
        /// </summary>
        private decimal _PPN;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PPN", DataType = "Decimal")]
        public decimal PPN
        {
            get
            {
                return _PPN;
            }
            set
            {
                _PPN = value;
            }
        }

        /// <summary>
        /// CreditNote is paired with PPN_CN in TCN; neither is subtracted on its own, only through
        /// that sum.
        /// </summary>
        private decimal _CreditNote;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditNote", DataType = "Decimal")]
        public decimal CreditNote
        {
            get
            {
                return _CreditNote;
            }
            set
            {
                _CreditNote = value;
            }
        }

        private decimal _PPN_CN;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PPN_CN", DataType = "Decimal")]
        public decimal PPN_CN
        {
            get
            {
                return _PPN_CN;
            }
            set
            {
                _PPN_CN = value;
            }
        }

        /// <summary>
        /// meteraihd and meteraidt are summed by TMaterai, and that sum is added, not subtracted,
        /// in Total.
        /// </summary>
        private decimal _meteraihd;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "meteraihd", DataType = "Decimal")]
        public decimal meteraihd
        {
            get
            {
                return _meteraihd;
            }
            set
            {
                _meteraihd = value;
            }
        }

        private decimal _meteraidt;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "meteraidt", DataType = "Decimal")]
        public decimal meteraidt
        {
            get
            {
                return _meteraidt;
            }
            set
            {
                _meteraidt = value;
            }
        }

        /// <summary>
        /// Read-only and without a ColumnAttribute, so it names no column of its own and is rebuilt
        /// from CreditNote and PPN_CN on each read.
        /// </summary>
        public decimal TCN
        {
            get
            {
                // Example: 200 + 20 gives 220.
                return CreditNote + PPN_CN;
            }

        }
        /// <summary>
        /// Sums the two discount columns. For example, Disc_Dt 30 and Disc_Hd 20 give 50, which
        /// Total subtracts together with TCN.
        /// </summary>
        public decimal Tdisc
        {
            get
            {
                return Disc_Dt + Disc_Hd;
            }

        }
        /// <summary>
        /// Sums the two stamp columns. For example, meteraidt 3 and meteraihd 3 give 6, which Total
        /// adds alongside PPN.
        /// </summary>
        public decimal TMaterai
        {
            get
            {
                return meteraidt + meteraihd;
            }

        }
        /// <summary>
        /// Derived balance for the row, built only from the other properties of this object. It has
        /// no setter, so it cannot be assigned.
        /// </summary>
        public decimal Total
        {
            get
            {
                // Worked through with Jumlah 1000, PPN 100, TMaterai 6, Tdisc 50 and TCN 220: 1000
                // + 100 + 6 - (50 + 220) = 836. The parentheses make both deductions subtract, and
                // dropping them would add TCN instead. Nothing clamps the result, so deductions
                // larger than the additions give a negative Total.
                return Jumlah + PPN + TMaterai - (Tdisc + TCN);
            }

        }

    }

    /// <summary>
    /// One row with an opening balance, a current balance, a Payment and several other amount
    /// columns, plus a read-only Total. Total combines only the two balances and Payment. The
    /// opening balance is a double while the other amounts are decimal, so Total works in double.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vFinanceLoanMutation")]
    public class vFinanceLoanMutation
    {
        private string _status;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "status", DataType = "String")]
        public string status
        {
            get
            {
                return _status;
            }
            set
            {
                _status = value;
            }
        }

        private string _kdsupplier;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "kdsupplier", DataType = "String")]
        public string kdsupplier
        {
            get
            {
                return _kdsupplier;
            }
            set
            {
                _kdsupplier = value;
            }
        }

        private string _namasupplier;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "namasupplier", DataType = "String")]
        public string namasupplier
        {
            get
            {
                return _namasupplier;
            }
            set
            {
                _namasupplier = value;
            }
        }

        /// <summary>
        /// Declared as double with DataType "Double", unlike the decimal amounts in this class;
        /// Total converts CurrentBalance and Payment to double so all three can be combined.
        /// </summary>
        private double _BeginBalance;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BeginBalance", DataType = "Double")]
        public double BeginBalance
        {
            get
            {
                return _BeginBalance;
            }
            set
            {
                _BeginBalance = value;
            }
        }

        private DateTime _tglvoucher;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "tglvoucher", DataType = "DateTime")]
        public DateTime tglvoucher
        {
            get
            {
                return _tglvoucher;
            }
            set
            {
                _tglvoucher = value;
            }
        }

        /// <summary>
        /// Added to BeginBalance inside Total to form the figure whose sign picks how Payment is
        /// applied.
        /// </summary>
        private decimal _CurrentBalance;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CurrentBalance", DataType = "Decimal")]
        public decimal CurrentBalance
        {
            get
            {
                return _CurrentBalance;
            }
            set
            {
                _CurrentBalance = value;
            }
        }

        private decimal _CreditNote;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditNote", DataType = "Decimal")]
        public decimal CreditNote
        {
            get
            {
                return _CreditNote;
            }
            set
            {
                _CreditNote = value;
            }
        }


        /// <summary>
        /// UangMuka, Ongkos, Meterai, diskon, ppn, pph23 and pph, like CreditNote above, are stored
        /// columns only; none of them appears in Total, so changing them leaves Total as it was.
        /// </summary>
        private decimal _UangMuka;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "UangMuka", DataType = "Decimal")]
        public decimal UangMuka
        {
            get
            {
                return _UangMuka;
            }
            set
            {
                _UangMuka = value;
            }
        }

        private decimal _Ongkos;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Ongkos", DataType = "Decimal")]
        public decimal Ongkos
        {
            get
            {
                return _Ongkos;
            }
            set
            {
                _Ongkos = value;
            }
        }

        private decimal _Meterai;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Meterai", DataType = "Decimal")]
        public decimal Meterai
        {
            get
            {
                return _Meterai;
            }
            set
            {
                _Meterai = value;
            }
        }

        private decimal _diskon;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "diskon", DataType = "Decimal")]
        public decimal diskon
        {
            get
            {
                return _diskon;
            }
            set
            {
                _diskon = value;
            }
        }

        private decimal _ppn;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ppn", DataType = "Decimal")]
        public decimal ppn
        {
            get
            {
                return _ppn;
            }
            set
            {
                _ppn = value;
            }
        }

        private decimal _pph23;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "pph23", DataType = "Decimal")]
        public decimal pph23
        {
            get
            {
                return _pph23;
            }
            set
            {
                _pph23 = value;
            }
        }

        private decimal _pph;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "pph", DataType = "Decimal")]
        public decimal pph
        {
            get
            {
                return _pph;
            }
            set
            {
                _pph = value;
            }
        }

        /// <summary>
        /// Payment is the only amount besides the two balances that Total reads, and its effect
        /// depends on the sign of their sum.
        /// </summary>
        private decimal _Payment;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Payment", DataType = "Decimal")]
        public decimal Payment
        {
            get
            {
                return _Payment;
            }
            set
            {
                _Payment = value;
            }
        }
        /// <summary>
        /// Read-only double with no ColumnAttribute, recomputed on each read from BeginBalance,
        /// CurrentBalance and Payment.
        /// </summary>
        public double Total
        {
            get
            {
                double sisadue;
                sisadue = BeginBalance + Convert.ToDouble(CurrentBalance);
                // A positive Payment moves the combined balance toward zero either way.
                // BeginBalance -500 with CurrentBalance 200 gives -300, and Payment 100 makes it
                // -200. Instead, 500 with 200 gives 700, and Payment 100 makes it 600. A sum of
                // exactly 0 takes the else branch, so Payment 100 gives -100. A Payment larger
                // than the balance crosses zero, as in -300 + 400 = 100, with no clamp.
                if (sisadue < 0)
                {
                    return sisadue + Convert.ToDouble(Payment);
                }
                else
                    return sisadue - Convert.ToDouble(Payment);
            }
        }

    }



    /// <summary>
    /// A row made only of stored columns with no derived members. Here Total is an ordinary decimal
    /// column that is read and written like any other, unlike the computed Total of the two classes
    /// above.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vFinanceLoanPayment")]
    public class vFinanceLoanPayment
    {
        private string _PaymentNo;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentNo", DataType = "String")]
        public string PaymentNo
        {
            get
            {
                return _PaymentNo;
            }
            set
            {
                _PaymentNo = value;
            }
        }

        /// <summary>
        /// PaymentDate, like SlipDate and InsertDate below, is a DateTime value type that reads as
        /// DateTime.MinValue when never assigned.
        /// </summary>
        private DateTime _PaymentDate;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentDate", DataType = "DateTime")]
        public DateTime PaymentDate
        {
            get
            {
                return _PaymentDate;
            }
            set
            {
                _PaymentDate = value;
            }
        }

        private string _SupplierCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SupplierCode", DataType = "String")]
        public string SupplierCode
        {
            get
            {
                return _SupplierCode;
            }
            set
            {
                _SupplierCode = value;
            }
        }

        private string _SupplierName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SupplierName", DataType = "String")]
        public string SupplierName
        {
            get
            {
                return _SupplierName;
            }
            set
            {
                _SupplierName = value;
            }
        }

        private string _PaymentCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentCode", DataType = "String")]
        public string PaymentCode
        {
            get
            {
                return _PaymentCode;
            }
            set
            {
                _PaymentCode = value;
            }
        }

        private string _PaymentType;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PaymentType", DataType = "String")]
        public string PaymentType
        {
            get
            {
                return _PaymentType;
            }
            set
            {
                _PaymentType = value;
            }
        }

        private string _SlipNo;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SlipNo", DataType = "String")]
        public string SlipNo
        {
            get
            {
                return _SlipNo;
            }
            set
            {
                _SlipNo = value;
            }
        }

        private DateTime _SlipDate;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SlipDate", DataType = "DateTime")]
        public DateTime SlipDate
        {
            get
            {
                return _SlipDate;
            }
            set
            {
                _SlipDate = value;
            }
        }

        /// <summary>
        /// The property and the Name string in its ColumnAttribute are both spelled BandCode, so
        /// any rename has to keep the two in step with the source column.
        /// </summary>
        private string _BandCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BandCode", DataType = "String")]
        public string BandCode
        {
            get
            {
                return _BandCode;
            }
            set
            {
                _BandCode = value;
            }
        }

        private string _BankName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BankName", DataType = "String")]
        public string BankName
        {
            get
            {
                return _BankName;
            }
            set
            {
                _BankName = value;
            }
        }

        private string _Giro;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Giro", DataType = "String")]
        public string Giro
        {
            get
            {
                return _Giro;
            }
            set
            {
                _Giro = value;
            }
        }

        private string _RekNo;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RekNo", DataType = "String")]
        public string RekNo
        {
            get
            {
                return _RekNo;
            }
            set
            {
                _RekNo = value;
            }
        }

        /// <summary>
        /// Settable decimal column. Nothing in this class recomputes it from Cost, Stamp, AmountDT
        /// or AmountHD, so it only changes when assigned.
        /// </summary>
        private decimal _Total;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Total", DataType = "Decimal")]
        public decimal Total
        {
            get
            {
                return _Total;
            }
            set
            {
                _Total = value;
            }
        }

        private DateTime _InsertDate;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "InsertDate", DataType = "DateTime")]
        public DateTime InsertDate
        {
            get
            {
                return _InsertDate;
            }
            set
            {
                _InsertDate = value;
            }
        }

        private string _InvoiceNo;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "InvoiceNo", DataType = "String")]
        public string InvoiceNo
        {
            get
            {
                return _InvoiceNo;
            }
            set
            {
                _InvoiceNo = value;
            }
        }

        private decimal _Cost;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Cost", DataType = "Decimal")]
        public decimal Cost
        {
            get
            {
                return _Cost;
            }
            set
            {
                _Cost = value;
            }
        }

        private decimal _Stamp;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Stamp", DataType = "Decimal")]
        public decimal Stamp
        {
            get
            {
                return _Stamp;
            }
            set
            {
                _Stamp = value;
            }
        }

        /// <summary>
        /// AmountDT and AmountHD are stored side by side, and no member of this class adds or
        /// compares them.
        /// </summary>
        private decimal _AmountDT;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AmountDT", DataType = "Decimal")]
        public decimal AmountDT
        {
            get
            {
                return _AmountDT;
            }
            set
            {
                _AmountDT = value;
            }
        }

        private string _VoucherNo;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "VoucherNo", DataType = "String")]
        public string VoucherNo
        {
            get
            {
                return _VoucherNo;
            }
            set
            {
                _VoucherNo = value;
            }
        }

        private decimal _AmountHD;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AmountHD", DataType = "Decimal")]
        public decimal AmountHD
        {
            get
            {
                return _AmountHD;
            }
            set
            {
                _AmountHD = value;
            }
        }
    }

    /// <summary>
    /// One row with dates, text fields and amount columns, plus a read-only TotalPiutang that adds
    /// two of those amounts. The remaining amounts, JmlTagihan, DiskonDetil, Tunai and
    /// Selisih_Transaksi, are carried as columns only and take part in no calculation here.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vFinanceOutstandingPatient")]
    public class vFinanceOutstandingPatient
    {
        private DateTime _tglregistrasi;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "tglregistrasi", DataType = "DateTime")]
        public DateTime tglregistrasi
        {
            get
            {
                return _tglregistrasi;
            }
            set
            {
                _tglregistrasi = value;
            }
        }

        /// <summary>
        /// Kept as a string apart from the DateTime in tglregistrasi; the class never merges the
        /// two into one date value.
        /// </summary>
        private string _jamreg;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "jamreg", DataType = "String")]
        public string jamreg
        {
            get
            {
                return _jamreg;
            }
            set
            {
                _jamreg = value;
            }
        }

        private string _Noreg;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Noreg", DataType = "String")]
        public string Noreg
        {
            get
            {
                return _Noreg;
            }
            set
            {
                _Noreg = value;
            }
        }

        private string _Norm;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Norm", DataType = "String")]
        public string Norm
        {
            get
            {
                return _Norm;
            }
            set
            {
                _Norm = value;
            }
        }

        private string _NmPasien;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "NmPasien", DataType = "String")]
        public string NmPasien
        {
            get
            {
                return _NmPasien;
            }
            set
            {
                _NmPasien = value;
            }
        }

        private string _kdpoli;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "kdpoli", DataType = "String")]
        public string kdpoli
        {
            get
            {
                return _kdpoli;
            }
            set
            {
                _kdpoli = value;
            }
        }

        private string _nmpoli;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "nmpoli", DataType = "String")]
        public string nmpoli
        {
            get
            {
                return _nmpoli;
            }
            set
            {
                _nmpoli = value;
            }
        }

        private string _dokter;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "dokter", DataType = "String")]
        public string dokter
        {
            get
            {
                return _dokter;
            }
            set
            {
                _dokter = value;
            }
        }

        private string _NmInstansi;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "NmInstansi", DataType = "String")]
        public string NmInstansi
        {
            get
            {
                return _NmInstansi;
            }
            set
            {
                _NmInstansi = value;
            }
        }

        /// <summary>
        /// JmlTagihan, like DiskonDetil and Tunai, is not read by TotalPiutang, so changing it has
        /// no effect on that sum.
        /// </summary>
        private decimal _JmlTagihan;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "JmlTagihan", DataType = "Decimal")]
        public decimal JmlTagihan
        {
            get
            {
                return _JmlTagihan;
            }
            set
            {
                _JmlTagihan = value;
            }
        }

        private decimal _DiskonDetil;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DiskonDetil", DataType = "Decimal")]
        public decimal DiskonDetil
        {
            get
            {
                return _DiskonDetil;
            }
            set
            {
                _DiskonDetil = value;
            }
        }

        private decimal _Tunai;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Tunai", DataType = "Decimal")]
        public decimal Tunai
        {
            get
            {
                return _Tunai;
            }
            set
            {
                _Tunai = value;
            }
        }

        /// <summary>
        /// PP is one of the two terms of TotalPiutang, together with PPI below.
        /// </summary>
        private decimal _PP;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PP", DataType = "Decimal")]
        public decimal PP
        {
            get
            {
                return _PP;
            }
            set
            {
                _PP = value;
            }
        }

        private decimal _PPI;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PPI", DataType = "Decimal")]
        public decimal PPI
        {
            get
            {
                return _PPI;
            }
            set
            {
                _PPI = value;
            }
        }

        /// <summary>
        /// Stored as is, with no member that derives it from or checks it against the other
        /// amounts.
        /// </summary>
        private decimal _Selisih_Transaksi;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Selisih_Transaksi", DataType = "Decimal")]
        public decimal Selisih_Transaksi
        {
            get
            {
                return _Selisih_Transaksi;
            }
            set
            {
                _Selisih_Transaksi = value;
            }
        }

        private string _Status;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Status", DataType = "String")]
        public string Status
        {
            get
            {
                return _Status;
            }
            set
            {
                _Status = value;
            }
        }
        /// <summary>
        /// Read-only and without a ColumnAttribute, so TotalPiutang names no column and is
        /// recomputed from PP and PPI on every read.
        /// </summary>
        public decimal TotalPiutang
        {
            get
            {
                // Example: PP 250000 and PPI 50000 give 300000.
                return PP + PPI;
            }

        }
    }

    /// <summary>
    /// A row that places product fields (ProdCode, ProdName, ProdName2, UnitCode, SmallUnit, Cost,
    /// Persen) next to item fields (ItemCode, ItemName, ItemName2, Quantity, ItemUnitCode). There
    /// are no derived members, and nothing here combines Cost with Quantity.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vFormulaProd")]
    public class vFormulaProd
    {

        private string _ProdCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ProdCode", DataType = "String")]
        public string ProdCode
        {
            get
            {
                return _ProdCode;
            }
            set
            {
                _ProdCode = value;
            }
        }

        private string _ProdName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ProdName", DataType = "String")]
        public string ProdName
        {
            get
            {
                return _ProdName;
            }
            set
            {
                _ProdName = value;
            }
        }

        private string _ProdName2;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ProdName2", DataType = "String")]
        public string ProdName2
        {
            get
            {
                return _ProdName2;
            }
            set
            {
                _ProdName2 = value;
            }
        }

        private string _UnitCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "UnitCode", DataType = "String")]
        public string UnitCode
        {
            get
            {
                return _UnitCode;
            }
            set
            {
                _UnitCode = value;
            }
        }

        private string _SmallUnit;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SmallUnit", DataType = "String")]
        public string SmallUnit
        {
            get
            {
                return _SmallUnit;
            }
            set
            {
                _SmallUnit = value;
            }
        }

        /// <summary>
        /// Cost is a double with DataType "Double", unlike the decimal amounts in the finance
        /// classes, so mixing it with those needs an explicit conversion.
        /// </summary>
        private double _Cost;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Cost", DataType = "Double")]
        public double Cost
        {
            get
            {
                return _Cost;
            }
            set
            {
                _Cost = value;
            }
        }

        /// <summary>
        /// A bool that defaults to false when never assigned; nothing in this class reads it to
        /// change how Cost is interpreted.
        /// </summary>
        private bool _Persen;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Persen", DataType = "Boolean")]
        public bool Persen
        {
            get
            {
                return _Persen;
            }
            set
            {
                _Persen = value;
            }
        }

        private string _ItemCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            get
            {
                return _ItemCode;
            }
            set
            {
                _ItemCode = value;
            }
        }

        private string _ItemName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get
            {
                return _ItemName;
            }
            set
            {
                _ItemName = value;
            }
        }

        private string _ItemName2;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemName2", DataType = "String")]
        public string ItemName2
        {
            get
            {
                return _ItemName2;
            }
            set
            {
                _ItemName2 = value;
            }
        }

        /// <summary>
        /// Quantity is also a double, so fractional quantities are stored as they come, with double
        /// rounding.
        /// </summary>
        private double _Quantity;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Quantity", DataType = "Double")]
        public double Quantity
        {
            get
            {
                return _Quantity;
            }
            set
            {
                _Quantity = value;
            }
        }

        private string _ItemUnitCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemUnitCode", DataType = "String")]
        public string ItemUnitCode
        {
            get
            {
                return _ItemUnitCode;
            }
            set
            {
                _ItemUnitCode = value;
            }
        }

    }

    /// <summary>
    /// A row of four string columns only, each null until assigned, with no derived members and no
    /// validation.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vFormularium")]
    public class vFormularium
    {

        private string _DTTherapyCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DTTherapyCode", DataType = "String")]
        public string DTTherapyCode
        {
            get
            {
                return _DTTherapyCode;
            }
            set
            {
                _DTTherapyCode = value;
            }
        }

        private string _TherapyName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "TherapyName", DataType = "String")]
        public string TherapyName
        {
            get
            {
                return _TherapyName;
            }
            set
            {
                _TherapyName = value;
            }
        }

        private string _DTTherapyName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DTTherapyName", DataType = "String")]
        public string DTTherapyName
        {
            get
            {
                return _DTTherapyName;
            }
            set
            {
                _DTTherapyName = value;
            }
        }

        private string _ItemName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            get
            {
                return _ItemName;
            }
            set
            {
                _ItemName = value;
            }
        }
    }

    /// <summary>
    /// A row of account data for one Month and Year: account identity, tree position (IsParent,
    /// Level, ParetAccCode), a record group, and four balance figures. All are stored as read, with
    /// nothing derived.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vGeneralLedgerAccountHistory")]
    public class vGeneralLedgerAccountHistory
    {

        /// <summary>
        /// Month and Year are strings, not numbers, so ordering them as strings compares character
        /// by character; ordinally, "10" sorts before "9".
        /// </summary>
        private string _Month;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Month", DataType = "String")]
        public string Month
        {
            get
            {
                return _Month;
            }
            set
            {
                _Month = value;
            }
        }

        private string _Year;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Year", DataType = "String")]
        public string Year
        {
            get
            {
                return _Year;
            }
            set
            {
                _Year = value;
            }
        }

        private string _AccountCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AccountCode", DataType = "String")]
        public string AccountCode
        {
            get
            {
                return _AccountCode;
            }
            set
            {
                _AccountCode = value;
            }
        }

        private string _AccountName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AccountName", DataType = "String")]
        public string AccountName
        {
            get
            {
                return _AccountName;
            }
            set
            {
                _AccountName = value;
            }
        }

        /// <summary>
        /// IsParent is a bool here, while the template class below holds a similar-looking
        /// IsParentChild as an int.
        /// </summary>
        private bool _IsParent;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsParent", DataType = "Boolean")]
        public bool IsParent
        {
            get
            {
                return _IsParent;
            }
            set
            {
                _IsParent = value;
            }
        }

        /// <summary>
        /// Level is an Int16 (short), which holds values from -32768 to 32767.
        /// </summary>
        private short _Level;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Level", DataType = "Int16")]
        public short Level
        {
            get
            {
                return _Level;
            }
            set
            {
                _Level = value;
            }
        }

        private string _NormalBalance;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "NormalBalance", DataType = "String")]
        public string NormalBalance
        {
            get
            {
                return _NormalBalance;
            }
            set
            {
                _NormalBalance = value;
            }
        }

        /// <summary>
        /// Holds a code string under the name ParetAccCode, which its ColumnAttribute Name repeats
        /// exactly.
        /// </summary>
        private string _ParetAccCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ParetAccCode", DataType = "String")]
        public string ParetAccCode
        {
            get
            {
                return _ParetAccCode;
            }
            set
            {
                _ParetAccCode = value;
            }
        }

        /// <summary>
        /// A short code stored next to the RecordGroup string; the class does not check that the
        /// two correspond.
        /// </summary>
        private short _RecordGroupCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RecordGroupCode", DataType = "Int16")]
        public short RecordGroupCode
        {
            get
            {
                return _RecordGroupCode;
            }
            set
            {
                _RecordGroupCode = value;
            }
        }

        private string _RecordGroup;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RecordGroup", DataType = "String")]
        public string RecordGroup
        {
            get
            {
                return _RecordGroup;
            }
            set
            {
                _RecordGroup = value;
            }
        }

        /// <summary>
        /// BeginningBalance, DebitMutation, CreditMutation and EndingBalance are all stored
        /// columns. No member derives EndingBalance from the other three, so this class does
        /// nothing to keep them consistent.
        /// </summary>
        private decimal _BeginningBalance;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "BeginningBalance", DataType = "Decimal")]
        public decimal BeginningBalance
        {
            get
            {
                return _BeginningBalance;
            }
            set
            {
                _BeginningBalance = value;
            }
        }

        private decimal _DebitMutation;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DebitMutation", DataType = "Decimal")]
        public decimal DebitMutation
        {
            get
            {
                return _DebitMutation;
            }
            set
            {
                _DebitMutation = value;
            }
        }

        private decimal _CreditMutation;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CreditMutation", DataType = "Decimal")]
        public decimal CreditMutation
        {
            get
            {
                return _CreditMutation;
            }
            set
            {
                _CreditMutation = value;
            }
        }

        private decimal _EndingBalance;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "EndingBalance", DataType = "Decimal")]
        public decimal EndingBalance
        {
            get
            {
                return _EndingBalance;
            }
            set
            {
                _EndingBalance = value;
            }
        }

    }

    /// <summary>
    /// A row of allocation and account data: allocation code, name and amount, account name and
    /// tree position, a debit or credit marker, a document-number flag, and sub-ledger fields.
    /// Every member is a plain stored column with no derived value.
    /// </summary>
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vGeneralLedgerAccountTemplate")]
    public class vGeneralLedgerAccountTemplate
    {

        private string _AlocationCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AlocationCode", DataType = "String")]
        public string AlocationCode
        {
            get
            {
                return _AlocationCode;
            }
            set
            {
                _AlocationCode = value;
            }
        }

        private string _AlocationName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AlocationName", DataType = "String")]
        public string AlocationName
        {
            get
            {
                return _AlocationName;
            }
            set
            {
                _AlocationName = value;
            }
        }

        private string _CoaCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "CoaCode", DataType = "String")]
        public string CoaCode
        {
            get
            {
                return _CoaCode;
            }
            set
            {
                _CoaCode = value;
            }
        }

        /// <summary>
        /// Alocation is a decimal column, spelled as it stands, and defaults to 0 when never
        /// assigned.
        /// </summary>
        private decimal _Alocation;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Alocation", DataType = "Decimal")]
        public decimal Alocation
        {
            get
            {
                return _Alocation;
            }
            set
            {
                _Alocation = value;
            }
        }

        private string _AccountName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AccountName", DataType = "String")]
        public string AccountName
        {
            get
            {
                return _AccountName;
            }
            set
            {
                _AccountName = value;
            }
        }

        /// <summary>
        /// Declared Int32 and typed int, so any integer is accepted; the class does not limit it to
        /// a small set of values.
        /// </summary>
        private int _IsParentChild;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsParentChild", DataType = "Int32")]
        public int IsParentChild
        {
            get
            {
                return _IsParentChild;
            }
            set
            {
                _IsParentChild = value;
            }
        }

        /// <summary>
        /// DepthLevel is an Int16 (short), like Level in the history class.
        /// </summary>
        private short _DepthLevel;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "DepthLevel", DataType = "Int16")]
        public short DepthLevel
        {
            get
            {
                return _DepthLevel;
            }
            set
            {
                _DepthLevel = value;
            }
        }

        private string _ParentAccountCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ParentAccountCode", DataType = "String")]
        public string ParentAccountCode
        {
            get
            {
                return _ParentAccountCode;
            }
            set
            {
                _ParentAccountCode = value;
            }
        }

        private short _AccountRecordGroup;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "AccountRecordGroup", DataType = "Int16")]
        public short AccountRecordGroup
        {
            get
            {
                return _AccountRecordGroup;
            }
            set
            {
                _AccountRecordGroup = value;
            }
        }

        /// <summary>
        /// IsDebitCredit is held as a string rather than a bool, so any text can be assigned and
        /// nothing here checks it.
        /// </summary>
        private string _IsDebitCredit;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsDebitCredit", DataType = "String")]
        public string IsDebitCredit
        {
            get
            {
                return _IsDebitCredit;
            }
            set
            {
                _IsDebitCredit = value;
            }
        }

        /// <summary>
        /// A bool that reads false when never assigned.
        /// </summary>
        private bool _FlagDocumentNumber;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "FlagDocumentNumber", DataType = "Boolean")]
        public bool FlagDocumentNumber
        {
            get
            {
                return _FlagDocumentNumber;
            }
            set
            {
                _FlagDocumentNumber = value;
            }
        }

        /// <summary>
        /// SubLedgerCode, GroupCode and SubLedgerName are independent strings; the class does not
        /// check that they belong together.
        /// </summary>
        private string _SubLedgerCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SubLedgerCode", DataType = "String")]
        public string SubLedgerCode
        {
            get
            {
                return _SubLedgerCode;
            }
            set
            {
                _SubLedgerCode = value;
            }
        }

        private string _GroupCode;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "GroupCode", DataType = "String")]
        public string GroupCode
        {
            get
            {
                return _GroupCode;
            }
            set
            {
                _GroupCode = value;
            }
        }

        private string _SubLedgerName;
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "SubLedgerName", DataType = "String")]
        public string SubLedgerName
        {
            get
            {
                return _SubLedgerName;
            }
            set
            {
                _SubLedgerName = value;
            }
        }

    }
}
