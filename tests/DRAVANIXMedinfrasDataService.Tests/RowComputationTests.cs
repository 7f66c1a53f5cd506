/*
 * Checks the computed properties of report row classes from set fields alone, with no database:
 * ages between two dates, line totals with discounts and VAT, balances, and text labels. Each
 * expected value is a formula worked by hand on small numbers, so a change in rounding, in the
 * order discounts are taken or in a label format fails here.
 */
using System;
using DRAVANIX.Valsazo.Data.Service;
using Xunit;

namespace DRAVANIX.Medinfras.Data.Service.Tests
{
    public class RowComputationTests
    {
        // Age 23 y 6 m 19 d: the day borrows February 2024 (29 days).
        private static readonly DateTime Dob = new DateTime(2000, 8, 20), Reg = new DateTime(2024, 3, 10);

        [Fact]
        public void AgesAtRegistrationOrTransaction()
        {
            var lab = new vLaboratoryTestResult { DateOfBirth = Dob, RegistrationDate = Reg };
            // All five row classes must give the same 23 years, 6 months and 19 days; the check-up
            // order measures to TransactionDate instead of RegistrationDate.
            Assert.Equal((23, 6, 19), (lab.AgeInYearsByRegistrationDate, lab.AgeInMonthsByRegistrationDate, lab.AgeInDaysByRegistrationDate));
            var mcu = new vMedicalCheckupJobOrder { DOB = Dob, TransactionDate = Reg };
            Assert.Equal((23, 6, 19), (mcu.AgeInYearsByRegistrationDate, mcu.AgeInMonthsByTransactionDate, mcu.AgeInDaysByTransactionDate));
            var rev = new vMedicalCheckupRevenue { DateOfBirth = Dob, RegistrationDate = Reg };
            Assert.Equal((23, 6, 19), (rev.AgeInYearsByRegistrationDate, rev.AgeInMonthsByRegistrationDate, rev.AgeInDaysByRegistrationDate));
            var rx = new vPharmacyPrescriptionSales { DateOfBirth = Dob, RegistrationDate = Reg };
            Assert.Equal((23, 6, 19), (rx.AgeInYearsByRegistrationDate, rx.AgeInMonthsByRegistrationDate, rx.AgeInDaysByRegistrationDate));
            var ph = new vPharmacyRevenue { DateOfBirth = Dob, RegistrationDate = Reg };
            Assert.Equal((23, 6, 19), (ph.AgeInYearsByRegistrationDate, ph.AgeInMonthsByRegistrationDate, ph.AgeInDaysByRegistrationDate));
        }

        [Fact]
        public void DirectPurchaseLineWithDiscountAndVat()
        {
            var p = new vGeneralLogisticDirectPurchase { Qty = 10, Price = 5000, DiscountPerc = 10, HeaderVAT = 11, IsVAT = true };
            // 10 × 5000 = 50000; the 10% discount is 5000; 45000 plus 11% VAT is 49950, the same
            // as TotalPrice and as ItemTotalValue.
            Assert.Equal((5000m, 49950m, 49950m), (p.DiscAmount, p.TotalPrice, p.ItemTotalValue));
            // The pharmacy class must compute the same total from the same fields.
            Assert.Equal(49950m, new vPharmacyDirectPurchase { Qty = 10, Price = 5000, DiscountPerc = 10, HeaderVAT = 11, IsVAT = true }.ItemTotalValue);
        }

        [Fact]
        public void PurchaseOrderTakesTheSecondDiscountOffTheFirst()
        {
            var o = new vPharmacyPurchaseOrder { OrderQty = 10, Price = 1000, Discount1 = 10, Discount2 = 5, ppn = 11, isppn = true };
            // 10 × 1000 = 10000, less 10% gives 9000, less 5% of 9000 (450) gives 8550; Vat gives
            // the rate ppn, 11, only while isppn is true.
            Assert.Equal((8550m, 11m), (o.TotalPrice, o.Vat));
            o.isppn = false;
            Assert.Equal(0m, o.Vat);
        }

        [Fact]
        public void ConsignmentAndReturnTotals()
        {
            var ret = new vPharmacyConsignmentReturn { ReturQty = 4, Price = 2500, Discount = 1000, IsVAT = true };
            // 4 × 2500 = 10000, less the amount 1000 gives 9000; Pajak 900 is 10% of that with no
            // rate set on the row; 9000 + 900 = 9900.
            Assert.Equal((10000m, 9000m, 900m, 9900m), (ret.Total, ret.Priceafterdisc, ret.Pajak, ret.FinalPrice));
            // 3 × 1000.4 = 3001.2 comes back as the whole number 3001.
            Assert.Equal(3001m, new vPharmacyConsignmentReceive { ReceiveQty = 3, Price = 1000.4m }.TotalPrice);
            // DiscountPc is a percentage: 10000 less 5% is 9500.
            Assert.Equal(9500m, new vPharmacyConsignmentOrder { OrderQty = 10, Price = 1000, DiscountPc = 5 }.TotalPrice);
            // Here Discount is an amount taken off the line once: 2 × 1500 − 100 = 2900, not 100
            // per unit.
            Assert.Equal(2900m, new vPharmacyPurchaseReturn { ReturnQty = 2, Price = 1500, Discount = 100 }.TotalPrice);
            // 4 × 2500 − 500 = 9500, the discount again taken once.
            Assert.Equal(9500m, new vGeneralLogisticDirectPurchaseReturn { ReturnQty = 4, Price = 2500, Discount = 500 }.Subtotal);
        }

        [Fact]
        public void ItemPriceWithVatAndUnitLabel()
        {
            var i = new vPharmacyItem { BasePrice = 5000, VAT = 10, BigUnit = "BOX", FactorBs = 10, SmallUnit = "TAB" };
            // 5000 plus 10% is 5500; the label joins the big unit, the factor and the small unit.
            Assert.Equal((5500m, "BOX / 10 TAB"), (i.HNAPPN, i.UnitForReport));
            i.BigUnit = "TAB";
            // When the big unit equals the small one, only that unit is shown.
            Assert.Equal("TAB", i.UnitForReport);
        }

        [Fact]
        public void StockOpnameDifferenceAndValue()
        {
            var s = new vPharmacyStockOpnameResult { Qty = 10, ResultQty = 7, StockPrice = 100 };
            // The difference is 10 − 7 = 3, valued at 100 each; StockValue uses the counted 7, not
            // the book 10.
            Assert.Equal((3m, 300m, 700m), (s.DifferenceQty, s.DifferenceValue, s.StockValue));
        }

        [Fact]
        public void InvoiceTotals()
        {
            var inv = new vFinanceInvoice { ReceiveNo = "RC1", Total = 500, CreditNote = 100, CreditNoteVAT = 10, Discount1 = 5, Discount2 = 3, ReceiveQty = 2, Price = 50, DiscountHeader = 1, DiscountDetail = 2 };
            // With ReceiveNo "RC1", TotalBPB is CreditNote plus its VAT, 100 + 10; TotalDiscount
            // is 5 + 3; Subtotal 92 fits 2 × 50 less those 8; DiscountHDT is 1 + 2.
            Assert.Equal((110m, 8m, 92m, 3m), (inv.TotalBPB, inv.TotalDiscount, inv.Subtotal, inv.DiscountHDT));
            inv.ReceiveNo = "TR1";
            // With ReceiveNo "TR1", TotalBPB is the plain Total instead.
            Assert.Equal(500m, inv.TotalBPB);
        }

        [Fact]
        public void LoanDueAndMutationBalances()
        {
            var due = new vFinanceLoanDueDate { Jumlah = 1000, PPN = 100, meteraidt = 3, meteraihd = 3, Disc_Dt = 30, Disc_Hd = 20, CreditNote = 100, PPN_CN = 10 };
            // 1000 + 100 PPN + 3 + 3 stamp fields − 30 − 20 discounts − 100 credit note − 10 its
            // PPN = 946.
            Assert.Equal(946m, due.Total);
            // The two mutations differ only in the sign of BeginBalance and give −70 and 70; Total
            // here is a double, not a decimal.
            Assert.Equal(-70d, new vFinanceLoanMutation { BeginBalance = -150, CurrentBalance = 50, Payment = 30 }.Total);
            Assert.Equal(70d, new vFinanceLoanMutation { BeginBalance = 50, CurrentBalance = 50, Payment = 30 }.Total);
        }

        [Fact]
        public void DoctorFeeRecapAndHonorLabel()
        {
            var r = new spRekapJasaMedis { tunaiRI = 1, tunaiRJ = 2, tunaiRD = 3, tunaiMD = 4, tunaiMCU = 5, lunasRI = 6, lunasRJ = 7, lunasRD = 8, lunasMD = 9, lunasMCU = 10, penambahan = 1000 };
            // Bruto 55 is the sum of the ten cash and settled amounts, 1 to 10; PajakPenambahan 75
            // is 7.5% of penambahan 1000.
            Assert.Equal((55m, 75m), (r.Bruto, r.PajakPenambahan));
            Assert.Equal("Rawat Inap", new vFinanceDoctorHonor { AppID = "RI" }.jnpasien);
        }

        [Fact]
        public void ReportLabels()
        {
            var lab = new vLaboratoryTestResult { FirstName = "Budi", LastName = "Santoso", AdmissionSourceCode = "RI", ServiceUnitCode = "R1", ServiceUnitName = "Mawar", BedNumber = "03" };
            // For an RI source the label joins unit code, unit name and bed; for RJ it shows only
            // AdmissionSource.
            Assert.Equal(("Budi Santoso", "(R1) Mawar / 03"), (lab.PatientName, lab.UnitForLabel));
            Assert.Equal("Rawat Jalan", new vLaboratoryTestResult { AdmissionSourceCode = "RJ", AdmissionSource = "Rawat Jalan" }.UnitForLabel);
            Assert.Equal("R/", new vPharmacyPrescriptionSales { IsPrescription = true }.RFlagString);
            Assert.Equal("05-Mar-2015", new vPharmacyGoodsRequest { GoodsRequestApprovalDate = new DateTime(2015, 3, 5) }.ApprovalDateForReport);
            // The date 1900-01-01 gives an empty text instead of a date.
            Assert.Equal("", new vPharmacyGoodsRequest { GoodsRequestApprovalDate = new DateTime(1900, 1, 1) }.ApprovalDateForReport);
            Assert.Equal("10-Mar-2024", new vPatientConsultVisit { RegistrationDate = Reg }.RegistrationDateInString);
            // UserTypeID maps to a .NET type name: 56, 106 and 167 give Int32, Decimal and String.
            Assert.Equal(("Int32", "Decimal", "String"), (new SysColumns { UserTypeID = 56 }.Type, new SysColumns { UserTypeID = 106 }.Type, new SysColumns { UserTypeID = 167 }.Type));
        }
    }
}
