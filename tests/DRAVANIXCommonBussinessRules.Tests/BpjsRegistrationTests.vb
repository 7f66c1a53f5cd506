''' <summary>BPJSRegistration's SEP rows, approval requests, outgoing referrals and SKDP numbers in the database.</summary>
Public Class BpjsRegistrationTests
    Inherits DbTest

    Private Function NewRow() As BPJSRegistration
        Dim r As New BPJSRegistration()
        r.NoReg = NewKey("RJ") : r.AsalPasien = "RJ" : r.NoRM = NewKey("M") : r.NoKartu = NewKey("K") : r.Nama = "BUDI"
        r.NoSEP = NewKey("S") : r.calTglSep = DateTime.Today.ToString("yyyy-MM-dd") : r.NmPoliklinik = "PENYAKIT DALAM" : r.usrInsert = "test"
        Return r
    End Function

    <Fact>
    Public Sub KeepsTheSepRowOfARegistration()
        Dim r = NewRow()
        Assert.True(r.Insert())
        Assert.True(r.IsSEPExist().Value)
        ' SelectByNoKartu finds the row with origin "RJ" and today's date because NewRow set
        ' AsalPasien to "RJ" and calTglSep to today.
        Assert.Equal(r.NoSEP.Value, r.SelectByNoKartu("RJ", DateTime.Today).Rows(0)("nosep"))
        ' UpdatePrintCount is called exactly once here, and the later check expects printcount to
        ' be 1.
        r.UpdatePrintCount("printer")
        r.NmPoliklinik = "JANTUNG" : r.usrUpdate = "test2"
        Assert.True(r.Update())
        r.TglPulang = DateTime.Today
        Assert.True(r.UpdateTglPulang())
        Dim row = r.SelectByNorm("RJ", DateTime.Today).Rows(0)
        Assert.Equal("JANTUNG", row("nmpoliklinik")) : Assert.Equal(DateTime.Today, row("tglpulang")) : Assert.Equal(1D, row("printcount"))
        ' The same registration queried under origin "RI" gives no rows, so SelectByNorm filters
        ' by origin as well as by date.
        Assert.Empty(r.SelectByNorm("RI", DateTime.Today).Rows.Cast(Of DataRow))
        Assert.True(r.Delete())
        Assert.False(r.IsSEPExist().Value)
        ' Once the row is deleted, a calTglSep that is not a date has to make Insert throw;
        ' returning False would fail this check.
        r.calTglSep = "bukan tanggal"
        Assert.ThrowsAny(Of Exception)(Function() r.Insert())
    End Sub

    <Fact>
    Public Sub KeepsAndApprovesASepRequest()
        Dim r As New BPJSRegistration()
        ' JnsPelayanan is the code "2", while the check below expects nmjenispelayanan to hold the
        ' AsalPasien text "Rawat Jalan".
        r.NoKartu = NewKey("K") : r.TglSEP = DateTime.Today : r.Nama = "SITI" : r.JnsPelayanan = "2" : r.AsalPasien = "Rawat Jalan"
        r.Keterangan = "SEP terlambat" : r.usrInsert = "test"
        r.InsertPengajuan()
        Const sql As String = "SELECT counter, isapprove, nmjenispelayanan FROM bpjs_pengajuan WHERE nokartu = @p0"
        ' The request is read straight from bpjs_pengajuan by card number, because its counter is
        ' assigned by the database and this test needs it before it can update.
        Dim row = Query(sql, r.NoKartu.Value).Rows(0)
        Assert.False(CBool(row("isapprove"))) : Assert.Equal("Rawat Jalan", row("nmjenispelayanan"))
        ' The stored counter is copied onto r before UpdatePengajuan, which is then expected to
        ' flip isapprove on that same row.
        r.counter = CDec(row("counter")) : r.isApprove = True
        r.UpdatePengajuan()
        Assert.True(CBool(Query(sql, r.NoKartu.Value).Rows(0)("isapprove")))
    End Sub

    <Fact>
    Public Sub KeepsTheOutgoingReferralsOfASep()
        Dim r As New BPJSRegistration()
        r.NoRujukan = NewKey("B") : r.NoSEP = NewKey("S") : r.TglRujukan = DateTime.Today : r.JnsPelayanan = "2" : r.TipeRujukan = "0"
        r.RujukKe = "0102R003" : r.PoliKe = "INT" : r.KdDiagnosa = "I10" : r.usrInsert = "test"
        r.InsertRujukan()
        ' After the insert, only PoliKe changes; the diagnosis must still read I10, the value that
        ' InsertRujukan took from KdDiagnosa.
        r.PoliKe = "JAN"
        r.UpdateRujukan()
        Dim dt = r.SelectCekRujukan()
        Assert.Equal("JAN", dt.Rows(0)("polike")) : Assert.Equal("I10", dt.Rows(0)("kddiagnosarujukan"))
        ' The second update sets DiagRujukan, and kddiagnosarujukan becomes A09, so UpdateRujukan
        ' takes the diagnosis from DiagRujukan rather than KdDiagnosa.
        r.DiagRujukan = "A09"
        r.UpdateRujukan()
        Assert.Equal("A09", r.SelectCekRujukan().Rows(0)("kddiagnosarujukan"))
        ' isDeleted is set as the text "True" before DeleteRujukan, and afterwards
        ' SelectCekRujukan must return no rows.
        r.isDeleted = "True"
        r.DeleteRujukan()
        Assert.Empty(r.SelectCekRujukan().Rows.Cast(Of DataRow))
    End Sub

    <Fact>
    Public Sub NumbersSkdpLettersWithinTheirMonth()
        ' NewKey("") gives six digits; taking them mod 1200 picks a month within 100 years of
        ' January 2030, so runs seldom share a month. For example, key 012345 gives 345, which is
        ' October 2058.
        Dim d = New Date(2030, 1, 1).AddMonths(CInt(NewKey("")) Mod 1200)
        Dim r = NewRow()
        Dim first = r.NewSKDPNumber(d).Value
        ' The new number starts with the yyMM of d, for example "5810" for October 2058.
        Assert.StartsWith(d.ToString("yyMM"), first)
        r.SKDP = first
        r.Insert()
        ' After a row holding that number is inserted, the next number keeps the yyMM and adds one
        ' to the two-digit suffix that follows it, for example 581001 followed by 581002.
        Assert.Equal(d.ToString("yyMM") & (CInt(first.Substring(4)) + 1).ToString("00"), r.NewSKDPNumber(d).Value)
    End Sub

End Class
