''' <summary>
''' Runs the item masters (services, lab tests, check-up packages, drug lines and drugs), the
''' check-up tariffs and the doctor-fee check against the database. Each test inserts two fresh keys
''' from NewKey and relies on the second sorting after the first. That ordering lets SelectOne with
''' NextRecord or PreviousRecord step between them. The tests then check Update, the list and filter
''' queries, paging and finally Delete. Where a query spans shared rows, the result is narrowed to
''' this test's group or keys with DataTable.Select.
''' </summary>
Public Class TariffsItemTests
    Inherits DbTest

    ''' <summary>
    ''' aktif is a parameter so SelectAll_Aktif can be checked against one active and one inactive
    ''' service in the same group.
    ''' </summary>
    Private Shared Function Service(ByVal key As String, ByVal grp As String, ByVal aktif As Boolean) As ItemService
        Dim s As New ItemService With {.kdlayan = key, .kdgroup = grp, .nmlayan = "Konsul " & key, .kdjasa = "J", .kdkategori = "K",
            .kdlaporanrl1 = "R", .usrupdate = "u", .KdKelompokAktiva = "A", .kdGroupHasil = "H", .aktif = aktif, .discmember = 10}
        Assert.True(s.Insert())
        Return s
    End Function

    <Fact>
    Public Sub ItemService_MaintainLoadAndList()
        Dim grp = NewKey("G"), a = NewKey("TS"), b = NewKey("TS")
        Service(a, grp, True) : Service(b, grp, False)
        Dim s As New ItemService With {.kdlayan = a}
        Assert.Equal(1, s.SelectOne().Rows.Count)
        ' nmlayan2 was never set, yet reads back as an empty string after SelectOne.
        Assert.Equal("", s.nmlayan2)
        Assert.Equal(10D, s.discmember)
        s.nmlayan = "Changed" : Assert.True(s.Update())
        s.SelectOne(DRAVANIXRecStatus.NextRecord) : Assert.Equal(b, s.kdlayan)
        s.SelectOne(DRAVANIXRecStatus.PreviousRecord) : Assert.Equal(a, s.kdlayan) : Assert.Equal("Changed", s.nmlayan)
        Assert.Equal(2, s.SelectAll_ByKdGroup().Rows.Count)
        Assert.Equal(2, s.SelectAll_ByCustomCondition("kdgroup = '" & grp & "'").Rows.Count)
        Assert.Equal(2, s.SelectAll().Select("kdgroup = '" & grp & "'").Length)
        ' Only a was created active, so one of the group's two rows is listed.
        Assert.Equal(1, s.SelectAll_Aktif().Select("kdgroup = '" & grp & "'").Length)
        Assert.True(s.Delete()) : s.kdlayan = b : Assert.True(s.Delete())
        Assert.Equal(0, s.SelectAll_ByKdGroup().Rows.Count)
    End Sub

    Private Shared Function LabTest(ByVal key As String, ByVal grp As Decimal, ByVal hasil As String) As ItemServiceLab
        Dim t As New ItemServiceLab With {.KdTest = key, .NmTest = "Test " & key, .NmTest2 = "", .kdgroup = grp, .kdgrouptarif = "T",
            .KdJasa = "J", .prasyaratpemeriksaandantest = "puasa", .KdAccount = "AC", .KdDepkes = "D", .Kdrujukan = "R", .Cetakan = "C",
            .KdKelasPeriksa = "K", .CommCode = "CC", .Hasil = hasil, .Aktif = True, .Tampil = True, .Jwperiksa = 2}
        Assert.True(t.Insert())
        Return t
    End Function

    <Fact>
    Public Sub ItemServiceLab_MaintainWithAndWithoutHasilAndNavigate()
        ' kdgroup is a Decimal here, so the filters below compare it unquoted.
        Dim grp = CDec(NewKey("")), a = NewKey("TL"), b = NewKey("TL")
        LabTest(a, grp, Nothing) : LabTest(b, grp, "mg/dL")
        Dim t As New ItemServiceLab With {.KdTest = a}
        t.SelectOne()
        ' A Hasil of Nothing survives the round trip as Nothing, not as an empty string.
        Assert.Null(t.Hasil) : Assert.Equal("puasa", t.prasyaratpemeriksaandantest) : Assert.True(t.Tampil) : Assert.Equal("CC", t.CommCode)
        t.NmTest = "Changed" : Assert.True(t.Update())
        t.SelectOne(DRAVANIXRecStatus.NextRecord) : Assert.Equal(b, t.KdTest) : Assert.Equal("mg/dL", t.Hasil)
        ' This Update runs with Hasil set, after the one above ran with it Nothing.
        Assert.True(t.Update())
        t.SelectOne(DRAVANIXRecStatus.PrevRecord) : Assert.Equal(a, t.KdTest) : Assert.Equal("Changed", t.NmTest)
        Assert.Equal(2, t.SelectAll_ByKdGroup().Rows.Count)
        Assert.Equal(2, t.SelectAll_ByCustomCondition("kdgroup = " & grp).Rows.Count)
        Assert.Equal(2, t.SelectAll().Select("kdgroup = " & grp).Length)
        Assert.True(t.Delete()) : t.KdTest = b : Assert.True(t.Delete())
        Assert.Equal(0, t.SelectAll_ByKdGroup().Rows.Count)
    End Sub

    <Fact>
    Public Sub ItemServiceMCU_AndServiceMCUTariff_MaintainListPageAndFillFromTemplate()
        Dim a = NewKey("TM"), b = NewKey("TM"), book = NewKey("BK"), book2 = NewKey("BK")
        For Each k In {a, b}
            ' Only a starts active; b becomes active through the Update below, which is why
            ' SelectAll_Aktif on book returns both.
            Assert.True(New ItemServiceMCU With {.KdLayan = k, .NmLayan = "Paket " & k, .Aktif = (k = a), .DiscMember = 5D}.Insert())
            Assert.True(New ServiceMCUTariff With {.ServiceTariffBookNo = book, .ServiceItemMCUID = k, .UnitPrice = 1000, .UserIDInsert = "u", .UserIDUpdate = "u"}.Insert())
        Next
        Dim m As New ItemServiceMCU With {.KdLayan = a}
        m.SelectOne(DRAVANIXRecStatus.NextRecord) : Assert.Equal(b, m.KdLayan)
        m.NmLayan = "Changed" : m.Aktif = True : Assert.True(m.Update())
        m.SelectOne(DRAVANIXRecStatus.PreviousRecord) : Assert.Equal(a, m.KdLayan)
        m.KdLayan = b : m.SelectOne() : Assert.Equal("Changed", m.NmLayan) : Assert.Equal(5D, m.DiscMember.Value)
        Assert.Equal(2, m.SelectAll_Aktif(book).Rows.Count)
        ' The two numbers act as first and last row positions: 2 to 2 yields only b, and 2 to 3 on
        ' the drug line below yields the second and third drugs.
        Dim page = m.SelectWithPaging(book, 2, 2)
        Assert.Equal(b, page.Rows.Cast(Of DataRow).Single()("kdlayan"))
        Assert.Equal(2, m.SelectAll_ByCustomCondition("kdlayan IN ('" & a & "','" & b & "')").Rows.Count)
        Assert.Equal(1, m.SelectAll().Select("kdlayan = '" & a & "'").Length)

        Dim t As New ServiceMCUTariff With {.ServiceTariffBookNo = book, .ServiceItemMCUID = a, .UnitPrice = 1500, .UserIDUpdate = "v"}
        Assert.True(t.Update())
        t.UnitPrice = 0 : t.SelectOne() : Assert.Equal(1500D, t.UnitPrice) : Assert.Equal("u", t.UserIDInsert)
        Assert.True(CBool(t.CreateUpdateServiceMCUTariff(book, book2, True, 10, "w")))
        ' 1500 plus 10% gives 1650, and the copy is stamped with "w" as its insert user.
        t.ServiceTariffBookNo = book2 : t.SelectOne() : Assert.Equal(1650D, t.UnitPrice) : Assert.Equal("w", t.UserIDInsert)
        Assert.Equal(2, t.SelectByServiceTariffBookNo().Rows.Count)
        Assert.Equal(2, t.SelectAll().Select("servicetariffbookno = '" & book & "'").Length)
        ' Just above, book2 listed both items, so the empty result shows Delete cleared b's row as
        ' well as a's.
        Assert.True(t.Delete()) : Assert.Equal(0, t.SelectByServiceTariffBookNo().Rows.Count)
        t.ServiceTariffBookNo = book : Assert.True(t.Delete())
        Assert.True(m.Delete()) : m.KdLayan = a : Assert.True(m.Delete())
    End Sub

    <Fact>
    Public Sub DrugLine_MaintainAndNavigate_ItemDrug_ListsAndPagesTheLine()
        Dim a = NewKey("TD"), b = NewKey("TD")
        Assert.True(New DrugLine With {.KdLine = a, .NmLine = "Line " & a, .Aktif = True}.Insert())
        Assert.True(New DrugLine With {.KdLine = b, .NmLine = "Line " & b}.Insert())
        Dim l As New DrugLine With {.KdLine = b, .NmLine = "Changed", .Aktif = True}
        Assert.True(l.Update())
        l.SelectOne(DRAVANIXRecStatus.PreviousRecord) : Assert.Equal(a, l.KdLine)
        l.SelectOne(DRAVANIXRecStatus.NextRecord) : Assert.Equal(b, l.KdLine) : Assert.Equal("Changed", l.NmLine)
        Assert.Equal(2, l.SelectAll().Select("kdline IN ('" & a & "','" & b & "')").Length)
        For i = 1 To 3
            ' Drugs go straight into fm_item, and ItemDrug reads nmdesc1 back under the column
            ' name nmbarang.
            Query("INSERT INTO fm_item (kdbarang, nmdesc1, kdline) VALUES (@p0, @p1, @p2)", a & i, "Obat " & i, a)
        Next
        Dim d As New ItemDrug With {.kdline = a}
        Assert.Equal("Obat 1", d.SelectAll_ByKdLine().Rows(0)("nmbarang"))
        Assert.Equal({a & "2", a & "3"}, d.SelectWithPaging_ByKdLine(2, 3).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("kdbarang"))))
        Assert.Equal(2, d.SelectWithPaging_ByCustomCondition(1, 2, "kdline = '" & a & "'").Rows.Count)
        Assert.True(l.Delete()) : l.KdLine = a : Assert.True(l.Delete())
        Assert.Equal(0, l.SelectOne().Rows.Count)
    End Sub

    <Fact>
    Public Sub JasaMedis_ReportsTheVerifiedDoctorFees()
        Dim noreg = NewKey("REG")
        Query("INSERT INTO jasamedis (noreg, app, kddokter, kdlayan, jumlah, verifikasi) VALUES (@p0, 'RI', 'D1', 'L1', 50000, false)", noreg)
        Dim j As New JasaMedis With {.NoReg = noreg, .App = "RI"}
        ' The fee row exists but is unverified, so nothing is reported until verifikasi is set.
        Assert.Equal(0, j.CekVerifikasiJasaMedis().Rows.Count)
        Query("UPDATE jasamedis SET verifikasi = true WHERE noreg = @p0", noreg)
        Assert.Equal(1, j.CekVerifikasiJasaMedis().Rows.Count)
    End Sub

End Class
