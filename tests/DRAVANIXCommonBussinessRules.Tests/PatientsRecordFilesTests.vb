Imports System.Data.SqlTypes

''' <summary>Record-folder tracking, record files and their analysis, hospital profile, census, lab orders for the
''' LIS, report fields and the error log.</summary>
Public Class PatientsRecordFilesTests
    Inherits DbTest

    Private Shared Function NewBerkas(ByVal nama As String) As BerkasRM
        Dim b As New BerkasRM()
        b.KodeLayan = NewKey("BK") : b.Namalayan = nama : b.TglInsert = Now : b.UsrInsert = "u1"
        Assert.True(b.Insert())
        Return b
    End Function

    Private Shared Function Find(ByVal t As DataTable, ByVal col As String, ByVal key As SqlString) As DataRow()
        Return t.Select(col & " = '" & key.Value & "'")
    End Function

    ''' <summary>
    ''' Walks one record folder through a loan. SelectNoTrHd builds a header number from an
    ''' 8-character prefix and a 4-digit counter, so if it returns MR2405060007, the next call after
    ''' the insert must return MR2405060008. The same header then moves from OUT to IN and then to
    ''' REQ, and a movement line is added under a detail number.
    ''' </summary>
    <Fact>
    Public Sub LendsAndReturnsARecordFolder()
        Dim t As New TrackingMR()
        t.TglKeluar = New Date(2024, 5, 6) : t.TglMutasi = New Date(2024, 5, 6)
        Dim hd = t.SelectNoTrHd()
        ' The prefix is "MR" followed by the yyMMdd of the date set just above, so 2024-05-06
        ' gives MR240506.
        Assert.StartsWith("MR240506", hd)
        t.NoTrRmHd = hd : t.Norm = PatientsTests.NewPasien().NoRM : t.Status = "OUT" : t.JamKeluar = "08:00"
        t.Tujuan = "POLI" : t.Pembawa = "Ani" : t.Petugas = "u1" : t.Sp = "sprsmr_InsertHd"
        ' The header is written through the procedure name held in Sp. False is passed here, and
        ' True is passed for the later call that carries the update procedure name.
        Assert.True(t.InsertHd(False))
        ' After the header is stored, the next number keeps the first 8 characters and raises the
        ' counter by one, padded to four digits.
        Assert.Equal(hd.Substring(0, 8) & (CInt(hd.Substring(8)) + 1).ToString("0000"), t.SelectNoTrHd())
        Assert.True(t.SelectbyStatus("OUT"))
        ' Setting IN with a return date and time and saving through the update procedure makes
        ' SelectbyStatus("OUT") report False afterwards.
        t.Sp = "sprsmr_UpdateHd" : t.Status = "IN" : t.TglKembali = New Date(2024, 5, 7) : t.JamKembali = "10:00"
        Assert.True(t.InsertHd(True))
        Assert.False(t.SelectbyStatus("OUT"))
        t.Status = "REQ"
        Assert.True(t.UpdateHdRequest())
        Assert.True(t.SelectbyStatus("REQ"))
        ' Detail numbers use a 6-character prefix. If dt is 2405060003, the next one expected
        ' after InsertMutasi is 2405060004.
        Dim dt = t.SelectNoTrDt()
        t.NoTrRmDt = dt : t.JamMutasi = "09:00" : t.PembawaMutasi = "Budi"
        Assert.True(t.InsertMutasi())
        Assert.Equal(dt.Substring(0, 6) & (CInt(dt.Substring(6)) + 1).ToString("0000"), t.SelectNoTrDt())
        ' Reads medreklogdt directly to confirm that InsertMutasi stored PembawaMutasi under this
        ' detail number.
        Assert.Equal("Budi", Query("SELECT pembawa FROM medreklogdt WHERE notrrmdt = @p0", dt).Rows(0)(0))
    End Sub

    ''' <summary>
    ''' A template row links KdAnalisa to one record file. SelectNotInAnalisaRM lists the files not
    ''' linked to the template, so a file drops out of that list when linked and comes back once the
    ''' link is deleted.
    ''' </summary>
    <Fact>
    Public Sub MaintainsRecordFilesAndAnalysisTemplates()
        Dim b = NewBerkas("Resume")
        b.Namalayan = "Resume medis"
        Assert.True(b.Update())
        ' SelectAll returns every file, and Find narrows it in memory to this key to check the
        ' renamed value.
        Assert.Equal("Resume medis", Find(b.SelectAll(), "kdlayan", b.KodeLayan)(0)("nmlayan"))
        Dim other = NewBerkas("Lab")
        Dim a As New AnalisaRM()
        a.KdAnalisa = NewKey("AN") : a.KdDetil = b.KodeLayan
        Assert.True(a.Insert())
        ' SelectByKdAnalisa returns the linked file's name as nmdetil, which is why the renamed
        ' value is expected.
        Assert.Equal("Resume medis", Assert.Single(a.SelectByKdAnalisa().Rows)("nmdetil"))
        Assert.Empty(Find(a.SelectNotInAnalisaRM(), "kddetil", b.KodeLayan))
        Assert.Single(Find(a.SelectNotInAnalisaRM(), "kddetil", other.KodeLayan))
        Assert.True(a.Delete())
        Assert.Single(Find(a.SelectNotInAnalisaRM(), "kddetil", b.KodeLayan))
        ' The return values are ignored here. The first file is linked again and then the second
        ' one, so DeleteByKdAnalisa has more than one row to remove.
        a.Insert() : a.KdDetil = other.KodeLayan : a.Insert()
        Assert.True(a.DeleteByKdAnalisa())
        Assert.Empty(a.SelectByKdAnalisa().Rows)
        Assert.True(b.Delete())
        Assert.Empty(Find(b.SelectAll(), "kdlayan", b.KodeLayan))
    End Sub

    ''' <summary>
    ''' UpdateByNoReg writes a header plus a table of detail rows for one registration. A second
    ''' call for the same registration changes both the header and the stored flags. A call that
    ''' throws leaves no header and no details for its registration.
    ''' </summary>
    <Fact>
    Public Sub SavesARegistrationsAnalysisInOneTransaction()
        Dim h As New AnalisaBerkasRMHd()
        Dim reg = NewKey("AN"), bad = NewKey("AN")
        Dim dt As New DataTable()
        ' These are the detail columns the test passes: the file code, two Boolean flags and a
        ' free-text note.
        dt.Columns.Add("kddetil") : dt.Columns.Add("ada", GetType(Boolean)) : dt.Columns.Add("terisi", GetType(Boolean)) : dt.Columns.Add("keterangan")
        dt.Rows.Add("D1", True, False, "belum diisi") : dt.Rows.Add("D2", True, True, "")
        Assert.True(h.UpdateByNoReg(dt, reg, "A1", New Date(2024, 1, 2), False, "u1"))
        dt.Rows(0)("terisi") = True
        ' D1's terisi is now True, so after this call both stored rows count as filled (2), and
        ' the header carries A2.
        Assert.True(h.UpdateByNoReg(dt, reg, "A2", New Date(2024, 1, 3), True, "u2"))
        Assert.Equal("A2", Find(h.SelectAll(), "noreg", reg)(0)("kdanalisa"))
        Assert.Equal(2, CInt(Query("SELECT count(*) FROM ri_dtanalisarm WHERE noreg = @p0 AND terisi", reg).Rows(0)(0)))
        ' The added D3 row has a null keterangan, which makes the whole call throw.
        dt.Rows.Add("D3", True, True, DBNull.Value)
        Assert.ThrowsAny(Of Exception)(Function() h.UpdateByNoReg(dt, bad, "A1", Today, False, "u1"))
        ' Neither the header nor the D1 and D2 details of the rejected call remain, so its writes
        ' succeed or fail together.
        Assert.Empty(Find(h.SelectAll(), "noreg", bad))
        Assert.Empty(Query("SELECT 1 FROM ri_dtanalisarm WHERE noreg = @p0", bad).Rows)
        h.NoReg = reg : h.KdAnalisa = "A3" : h.UsrUpdate = "u3"
        Assert.True(h.Update())
        ' TglTerima was never set on h, yet tglterima still reads 2024-01-03 from the second
        ' UpdateByNoReg call; only kdanalisa changes to A3.
        Assert.Equal({"A3", New Date(2024, 1, 3)}, {Find(h.SelectAll(), "noreg", reg)(0)("kdanalisa"), Find(h.SelectAll(), "noreg", reg)(0)("tglterima")})
        ' Deleting the header also leaves no detail rows for that registration.
        Assert.True(h.Delete())
        Assert.Empty(Find(h.SelectAll(), "noreg", reg))
        Assert.Empty(Query("SELECT 1 FROM ri_dtanalisarm WHERE noreg = @p0", reg).Rows)
        ' The key rejected earlier can now be inserted as a plain header with the given receive
        ' date.
        h.NoReg = bad : h.TglTerima = New Date(2024, 1, 5)
        Assert.True(h.Insert())
        Assert.Single(Find(h.SelectAll(), "noreg", bad))
        Assert.Equal(CObj(New Date(2024, 1, 5)), Find(h.SelectAll(), "noreg", bad)(0)("tglterima"))
    End Sub

    ''' <summary>
    ''' Update is called first for a kdrs that is not yet in datars and then again with a new name.
    ''' Exactly one row results, holding the new name and the director set on the object.
    ''' </summary>
    <Fact>
    Public Sub SavesTheHospitalProfile()
        Dim d As New datars()
        d.kdrs = NewKey("RS") : d.nmrs = "RS Sehat" : d.tglsuratizin = New Date(2020, 1, 1) : d.direkturrs = "dr. A"
        Assert.True(d.Update())
        d.nmrs = "RS Sehat Sentosa"
        Assert.True(d.Update())
        Dim r = Assert.Single(Query("SELECT nmrs, direkturrs FROM datars WHERE kdrs = @p0", d.kdrs.Value).Rows)
        Assert.Equal({"RS Sehat Sentosa", "dr. A"}, {r(0), r(1)})
    End Sub

    ''' <summary>
    ''' Census for 2001-02-03 in one room with three stays: one admitted before that day and still
    ''' in, one admitted and discharged on the day, and one cancelled. The expected result is awal
    ''' 1, masuk 1 (the cancelled stay is not counted), keluar 1, akhir 1 = 1 + 1 − 1, and manual
    ''' True.
    ''' </summary>
    <Fact>
    Public Sub RunsTheInpatientCensusForADate()
        Dim room = NewKey("RU")
        ' Each call stores a registration with a fresh number in the shared room. Passing Nothing
        ' gives a null SqlDateTime, meaning no discharge date.
        Dim add = Sub(masuk As SqlDateTime, keluar As SqlDateTime, batal As Boolean) Assert.True(New RegistrasiRi() With {
            .Noreg = NewKey("RI"), .Kdruang = room, .TglMasuk = masuk, .Tglkeluar = keluar, .Batal = batal}.Insert())
        add(#2/1/2001#, Nothing, False) : add(#2/3/2001 10:00:00 AM#, #2/3/2001 3:00:00 PM#, False) : add(#2/3/2001#, Nothing, True)
        Assert.True(New Sensus().ProsesSensusRIFactofSensus(New Date(2001, 2, 3)))
        ' The census row is keyed by date and room, so exactly one row is expected for this room.
        Dim r = Assert.Single(Query("SELECT awal, masuk, keluar, akhir, manual FROM ri_sensus WHERE tgl = '2001-02-03' AND kdruang = @p0", room).Rows)
        Assert.Equal({1, 1, 1, 1, True}, {r(0), r(1), r(2), r(3), r(4)})
    End Sub

    ''' <summary>
    ''' Runs the same lab order through four getters, one per service. Each key is "registration
    ''' table:suffix". The suffix picks the lb_trnshd and lb_trnsdt table pair, and an empty
    ''' registration table selects the path where the lab header stores norm itself.
    ''' </summary>
    <Fact>
    Public Sub HandsALabOrderToTheLisPerService()
        Dim norm = PatientsTests.NewPasien().NoRM.Value, test = NewKey("LT")
        Assert.True(New ItemServiceLab With {.KdTest = test, .NmTest = "Hemoglobin"}.Insert())
        Dim lis As New InterfaceToLIS()
        Dim calls As New Dictionary(Of String, Func(Of DataTable)) From {
            {"rj_reg:", AddressOf lis.GetOutpatientLabTestDetail}, {"rd_reg:ugd", AddressOf lis.GetEmergencyLabTestDetail},
            {"ri_reg:ri", AddressOf lis.GetInpatientLabTestDetail}, {":pnj", AddressOf lis.GetAPSLabTestDetail}}
        For Each c In calls
            ' "rd_reg:ugd" splits into reg "rd_reg" and sfx "ugd", which gives the tables
            ' lb_trnshdugd and lb_trnsdtugd; ":pnj" gives an empty reg.
            Dim reg = c.Key.Split(":"c)(0), sfx = c.Key.Split(":"c)(1), lab = NewKey("LB")
            If reg = "ri_reg" Then
                Assert.True(New RegistrasiRi() With {.Noreg = lab, .Norm = norm}.Insert())
            ElseIf reg <> "" Then
                Query("INSERT INTO " & reg & " (noreg, norm) VALUES (@p0, @p1)", lab, norm)
            End If
            ' For registered services, @p0 fills both nolab and noreg, so the lab number also
            ' serves as the registration number just inserted; norm is not used by that statement.
            Query(If(reg = "", "INSERT INTO lb_trnshdpnj (nolab, norm) VALUES (@p0, @p1)",
                  "INSERT INTO lb_trnshd" & sfx & " (nolab, noreg) VALUES (@p0, @p0)"), lab, norm)
            Query("INSERT INTO lb_trnsdt" & sfx & " (nolab, kdtest, qty) VALUES (@p0, @p1, 1)", lab, test)
            ' TestNo selects the order, and each getter must return one row with the lab number,
            ' patient number, NewPasien's default name and the test name.
            lis.TestNo = lab
            Dim r = Assert.Single(c.Value.Invoke().Rows)
            Assert.Equal({lab, norm, "Budi", "Hemoglobin"}, {r("nolab"), r("norm"), r("nama"), r("nmtest")})
        Next
    End Sub

    ''' <summary>
    ''' A header row is seeded with SQL and changed through update_hd. A detail code is then
    ''' inserted, renamed, found through both detail selects and removed before the header is
    ''' deleted.
    ''' </summary>
    <Fact>
    Public Sub MaintainsReportHeadersAndTheirCodes()
        Dim f As New FieldReport()
        f.KdField = NewKey("FR")
        Query("INSERT INTO stdfieldhd (kdfield, nmfield, aktif) VALUES (@p0, 'Satuan', true)", f.KdField.Value)
        f.NmField = "Satuan obat" : f.AktifHd = False : f.Keteranganhd = "x"
        Assert.True(f.update_hd())
        ' Both the new name and the cleared active flag must be read back from the header list.
        Assert.Equal({"Satuan obat", False}, {Find(f.selectAll_hd(), "kdfield", f.KdField)(0)("nmfield"), Find(f.selectAll_hd(), "kdfield", f.KdField)(0)("aktif")})
        f.kdUser = "TAB" : f.nmkduser = "Tablet" : f.AktifDt = True : f.KeteranganDt = ""
        Assert.True(f.Insert_dt())
        f.nmkduser = "Tablet salut"
        Assert.True(f.Update_dt())
        ' SelectByKdField returns the details of the header in KdField, here only the renamed
        ' code.
        Assert.Equal("Tablet salut", Assert.Single(f.SelectByKdField().Rows)("nmkduser"))
        Assert.Single(Find(f.SelectAll_dt(), "kdfield", f.KdField))
        Assert.True(f.Delete_dt())
        Assert.Empty(f.SelectByKdField().Rows)
        Assert.True(f.delete_hd())
        Assert.Empty(Find(f.selectAll_hd(), "kdfield", f.KdField))
    End Sub

    ''' <summary>
    ''' Three entries are logged for one module, two of them with the same text. The select returns
    ''' two texts, so identical texts come back as one row. Deleting with the cut-off 2024-02-01
    ''' removes the January entries and keeps the March one.
    ''' </summary>
    <Fact>
    Public Sub KeepsAndPurgesTheErrorLogOfAModule()
        Dim s As New saveerror()
        Dim modul = NewKey("M")
        s.saveexceptionmtx(modul, New Date(2024, 1, 1), "Koneksi gagal")
        s.saveexceptionmtx(modul, New Date(2024, 1, 2), "Koneksi gagal")
        s.saveexceptionmtx(modul, New Date(2024, 3, 1), "Timeout")
        s.modul = modul
        ' Only the module in s.modul is listed; the module key is fresh, so only this test's
        ' entries appear.
        Assert.Equal({"Koneksi gagal", "Timeout"}, s.selectexceptionmtxbymodul().Rows.Cast(Of DataRow)().Select(Function(r) r("Keterangan Error")).ToArray())
        ' The delete uses its modul argument; s.modul is set to another value here to show that
        ' the property does not decide it.
        s.modul = "other"
        s.deleteexceptionmtx(modul, New Date(2024, 2, 1))
        s.modul = modul
        Assert.Equal("Timeout", Assert.Single(s.selectexceptionmtxbymodul().Rows)(0))
        ' a failed call leaves the connection closed for the next one
        Assert.ThrowsAny(Of Exception)(Function() s.saveexceptionmtx(modul, Date.MinValue, "x"))
        ' The next call still works, and it still finds one row, so the entry dated Date.MinValue
        ' was not stored.
        Assert.Single(s.selectexceptionmtxbymodul().Rows)
    End Sub

End Class
