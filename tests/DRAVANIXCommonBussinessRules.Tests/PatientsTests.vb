''' <summary>Patient master record (Pasien) and the record history views (RekamMedis).</summary>
Public Class PatientsTests
    Inherits DbTest

    ''' <summary>
    ''' Creates or overwrites a patient through InsertUpdate with fixed defaults (male, born
    ''' 1980-05-17, active) and a fresh record number unless one is given. It fails the test if the
    ''' save returns False.
    ''' </summary>
    Friend Shared Function NewPasien(Optional ByVal norm As String = Nothing, Optional ByVal nama As String = "Budi") As Pasien
        Dim p As New Pasien()
        p.NoRM = If(norm, NewKey("PS"))
        p.Nama = nama : p.KodeSeks = "L" : p.TglLahir = New Date(1980, 5, 17) : p.Aktif = True : p.Pasien = True
        Assert.True(p.InsertUpdate())
        Return p
    End Function

    ' the patient as the tracking screen reads it (a second class on the same table)
    Friend Shared Function Row(ByVal p As Pasien) As DataRow
        ' Reads the patient through TrackingMR. Rows(0) throws if the record number is not stored.
        Dim t As New TrackingMR()
        t.Norm = p.NoRM
        Return t.SelectOnePasienByNoRm().Rows(0)
    End Function

    ''' <summary>
    ''' Update, UpdateForNoFoto and UpdatePhoto are called in turn, and all four values are read
    ''' back together, so each later call keeps the columns written earlier. After Delete, the
    ''' lookup is run directly because Row would throw on the empty result.
    ''' </summary>
    <Fact>
    Public Sub MaintainsTheRecordAndItsPhoto()
        Dim p = NewPasien()
        p.Nama = "Budi Santoso" : p.RT = "001"
        Assert.True(p.Update())
        p.NoFoto = "F-01" : p.UpdateForNoFoto()
        p.NmPhoto = "budi.jpg" : p.UpdatePhoto()
        Dim r = Row(p)
        Assert.Equal({"Budi Santoso", "001", "F-01", "budi.jpg"}, {r("nama"), r("rt"), r("nofoto"), r("photo")})
        Assert.True(p.Delete())
        Dim t As New TrackingMR()
        t.Norm = p.NoRM
        Assert.Empty(t.SelectOnePasienByNoRm().Rows)
    End Sub

    ''' <summary>
    ''' UpdateRegFromReg writes the name, company and institution. UpdateRegFromReg2 then changes
    ''' the name and member number without clearing those. The single-purpose updates after that
    ''' each change only their own columns.
    ''' </summary>
    <Fact>
    Public Sub TakesPartialUpdatesFromRegistration()
        Dim p = NewPasien()
        p.Nama = "Ani" : p.NamaKantor = "PT A" : p.UmurTahun = 40 : p.Blacklist = False : p.KdInstansi = "I1"
        p.UpdateRegFromReg()
        p.Nama = "Ani W" : p.NoMember = "M1"
        p.UpdateRegFromReg2()
        Assert.Equal({"Ani W", "PT A", "I1", "M1"}, {Row(p)("nama"), Row(p)("namakantor"), Row(p)("kdinstansi"), Row(p)("nomember")})
        p.KdInstansi = "I2" : p.UmurTahun = 41 : p.UmurBulan = 2 : p.UmurHari = 3
        p.UpdateKdInstansidanUmur()
        ' Age is stored in three separate columns for years, months and days.
        Assert.Equal({"I2", 41, 2, 3}, {Row(p)("kdinstansi"), Row(p)("umurtahun"), Row(p)("umurbulan"), Row(p)("umurhari")})
        p.KdInstansi = "I3" : p.UpdateKdInstansi()
        p.UmurTahun = 42 : p.UpdateUmur()
        p.NoMember = "M2" : p.Member = True : p.UpdateMember()
        p.Blacklist = True : p.UpdateBlackList()
        Dim r = Row(p)
        Assert.Equal({"I3", 42, "M2", True, True}, {r("kdinstansi"), r("umurtahun"), r("nomember"), r("member"), r("blacklist")})
    End Sub

    ''' <summary>
    ''' Without an argument, UpdateKunjunganRJ stores the visit count but leaves the last-visit date
    ''' null even though one is set. With True, it also writes the date. UpdateKunjunganRJ_Tgl
    ''' writes both the count and a new date.
    ''' </summary>
    <Fact>
    Public Sub KeepsVisitsAndRecordFileStatus()
        Dim p = NewPasien()
        p.KunjunganRjKe = 2 : p.TglAkhirKunjunganRj = New Date(2024, 1, 2)
        p.UpdateKunjunganRJ()
        Assert.Equal({2, DBNull.Value}, {Row(p)("kunjunganrjke"), Row(p)("tglakhirkunjunganrj")})
        p.KunjunganRjKe = 3
        Assert.True(p.UpdateKunjunganRJ(True))
        Assert.Equal({3, New Date(2024, 1, 2)}, {Row(p)("kunjunganrjke"), Row(p)("tglakhirkunjunganrj")})
        p.KunjunganRjKe = 4 : p.TglAkhirKunjunganRj = New Date(2024, 2, 3)
        p.UpdateKunjunganRJ_Tgl()
        Assert.Equal({4, New Date(2024, 2, 3)}, {Row(p)("kunjunganrjke"), Row(p)("tglakhirkunjunganrj")})
        p.RakStatusRj = "RJ-1" : p.UpdateRakStatus()
        p.StatFileRj = True : p.UpdateStatFileRJ()
        ' The inpatient rack code comes from the Statfile_RI property and ends up in
        ' kdrakstatusri.
        p.Statfile_RI = "RI-1" : p.UpdateRakStatusRI()
        p.StatFileRi = True : p.UpdateStatFileRI()
        Dim r = Row(p)
        Assert.Equal({"RJ-1", True, "RI-1", True}, {r("kdrakstatusrj"), r("statfilerj"), r("kdrakstatusri"), r("statfileri")})
    End Sub

    ''' <summary>
    ''' SelectRekamMedisNo returns the highest record number plus one, padded to eight digits:
    ''' 00012345 is followed by 00012346. Once 99999999 exists, the number wraps to 00000001. The
    ''' Finally block removes the patients created here even when an assertion fails.
    ''' </summary>
    <Fact>
    Public Sub IssuesTheNextRecordNumberAndWrapsAfterTheLast()
        Dim p As New Pasien()
        Dim made As New List(Of Pasien)
        Try
            Dim n = p.SelectRekamMedisNo()
            made.Add(NewPasien(n))
            Assert.Equal((CLng(n) + 1).ToString("00000000"), p.SelectRekamMedisNo())
            made.Add(NewPasien("99999999"))
            Assert.Equal("00000001", p.SelectRekamMedisNo())
        Finally
            made.ForEach(Sub(x) x.Delete())
        End Try
    End Sub

    ''' <summary>
    ''' IsNameExist finds the patient although the name is upper-cased and the marga is lower-cased,
    ''' comparing the birth date given as a yyyy-MM-dd string; a date one day off gives False.
    ''' IsNameExist2 takes the name and date as arguments, so setting q.Nama to another value does
    ''' not affect it.
    ''' </summary>
    <Fact>
    Public Sub FindsADuplicateByNameAndBirthDate()
        Dim nama = NewKey("Nama ")
        Dim p = NewPasien(nama:=nama)
        p.Marga = "Marga" : p.Update()
        Dim q As New Pasien()
        q.Nama = nama.ToUpper() : q.Marga = "marga" : q.strtgllahir = "1980-05-17"
        Assert.True(q.IsNameExist())
        q.strtgllahir = "1980-05-18"
        Assert.False(q.IsNameExist())
        q.Nama = "someone else"
        Assert.True(q.IsNameExist2(nama, New Date(1980, 5, 17)))
        Assert.False(q.IsNameExist2(nama, New Date(1981, 5, 17)))
    End Sub

    ''' <summary>
    ''' One uncancelled outpatient registration has two payments. The first query lists both; the
    ''' second lists only the one with piutang 0, whose amount is 100.
    ''' </summary>
    <Fact>
    Public Sub ListsPaymentsAndSettledOnes()
        Dim p = NewPasien()
        Dim reg = NewKey("RJ")
        Query("INSERT INTO rj_reg (noreg, norm, batal) VALUES (@p0, @p1, false);" &
              "INSERT INTO pembayaran (nobayar, noreg, jumlah, piutang) VALUES (@p2, @p0, 100, 0), (@p3, @p0, 50, 50)",
              reg, p.NoRM.Value, NewKey("BY"), NewKey("BY"))
        Assert.Equal(2, p.SelectOne_SudahProsesPembayaran().Rows.Count)
        Assert.Equal(100D, CDec(Assert.Single(p.SelectOne_SudahLunasPiutang().Rows)("jumlah")))
    End Sub

    ''' <summary>
    ''' GetRegistration merges the patient's visits from several services into one table, newest
    ''' first. The emergency visit is on 2024-04-06, the outpatient visit on 2024-03-05, the lab on
    ''' 2024-02-01 and the pharmacy on 2024-01-10. The times are shown as "dd MMM yyyy HH:mm".
    ''' </summary>
    <Fact>
    Public Sub ListsAPatientsVisits()
        Dim norm = NewPasien().NoRM.Value
        ' The diagnosis type and the lab sender type are read from settings through SetVar, so the
        ' inserted rows use whatever codes are configured.
        Dim rj = NewKey("RJ"), diag = NewKey("D"), utama = New SetVar().GetValue("kdjnsdiagutama", "RS_"), dokter = NewKey("DR")
        Query("INSERT INTO rj_reg (noreg, norm, tglregistrasi, jamreg, batal) VALUES (@p0, @p1, '2024-03-05', '08:00', false);" &
              "INSERT INTO rj_transhd (noreg, nobukti) VALUES (@p0, 'B1');" &
              "INSERT INTO rd_reg (noreg, norm, tgldatang, jamdatang, batal) VALUES (@p2, @p1, '2024-04-06', '21:15', false);" &
              "INSERT INTO medis (kode, nama) VALUES (@p3, 'dr. Fajar');" &
              "INSERT INTO lb_trnshdpnj (nolab, norm, tgltrans, jamtrans, kdpengirim, nopengirim, batal) VALUES (@p4, @p1, '2024-02-01', '07:00', @p5, @p3, false);" &
              "INSERT INTO fm_hdbebas (noresep, norm, tglresep, jamresep, batal, posting) VALUES (@p6, @p1, '2024-01-10', '10:00', false, true)",
              rj, norm, NewKey("RD"), dokter, NewKey("LB"), New SetVar().GetValue("kdPDokPrak", "RS_"), NewKey("FB"))
        Assert.True(New Diagnosa() With {.kddiagnosa = diag, .nmdiagnosa = "Diare"}.Insert())
        Assert.True(New DiagnosaPasien() With {.Noreg = rj, .NoBukti = "B1", .Kdjnsdiagnosa = utama, .Kddiagnosa = diag}.Insert())
        Dim m As New RekamMedis()
        Dim t = m.GetRegistration(norm, "")
        ' The emergency visit has no guarantor rows and is shown as PRIBADI.
        Assert.Equal({"06 Apr 2024 21:15", "IGD", "PRIBADI"}, {t.Rows(0)("TglDatang"), t.Rows(0)("ServiceUnitName"), t.Rows(0)("NmPenjaminBayar")})
        ' The diagnosis is joined to the outpatient row through noreg and the transaction number
        ' B1.
        Assert.Equal({rj, diag, "Diare"}, {t.Rows(1)("Noreg"), t.Rows(1)("kddiagnosa"), t.Rows(1)("nmdiagnosa")})
        Assert.Equal({"Laboratorium", "dr. Fajar"}, {t.Rows(2)("ServiceUnitName"), t.Rows(2)("NmDokter")})
        Assert.Equal("Farmasi", t.Rows(3)("ServiceUnitName"))
        ' The second argument is filter text on the alias x that the method adds to its query;
        ' only the outpatient registration matches it.
        Assert.Equal(rj, Assert.Single(m.GetRegistration(norm, "x.Noreg = '" & rj & "' ").Rows)("Noreg"))
        ' GetRegistration2 narrows the result to one unit code.
        Assert.Equal("RD", Assert.Single(m.GetRegistration2(norm, "RD").Rows)("unit"))
        Assert.Equal(2, m.GetHistoryRekamMedis(norm).Rows.Count)
    End Sub

    ''' <summary>
    ''' Reads one visit's details. The stored time "0830" comes back as "08:30". GetTransaction's
    ''' second argument picks the kind, and an unknown code makes it throw.
    ''' </summary>
    <Fact>
    Public Sub ShowsAVisitsPrescriptionsLabTestsAndTransactions()
        Dim reg = NewKey("RJ"), rsp = NewKey("RS"), lab = NewKey("LB"), ly = NewKey("LY"), dx = NewKey("D")
        Query("INSERT INTO fm_hdresep (noresep, noreg, tglresep, jamresep, posting) VALUES (@p1, @p0, '2024-03-05', '0830', true);" &
              "INSERT INTO fm_item (kdbarang, nmdesc1, kadar, kdsatuan) VALUES (@p3, 'Parasetamol', 500, 'mg');" &
              "INSERT INTO fm_dtresep (noresep, kdbarang, qtyresep, jenis, ikutobat) VALUES (@p1, @p3, 10, true, 1);" &
              "INSERT INTO md_dttrobatrj (noreg, kdbarang, qty) VALUES (@p0, @p3, 2);" &
              "INSERT INTO lb_trnshd (nolab, noreg, jamdaftar, issemua, validasi, posting) VALUES (@p2, @p0, '09:00', true, false, true);" &
              "INSERT INTO rj_transhd (noreg, nobukti) VALUES (@p0, 'B1');" &
              "INSERT INTO rj_transdt (noreg, nobukti, kdlayan, qtylayan) VALUES (@p0, 'B1', @p4, 1), (@p0, 'B1', @p4, 2)",
              reg, rsp, lab, NewKey("BR"), ly)
        Assert.True(New ItemService With {.kdlayan = ly, .nmlayan = "Konsultasi"}.Insert())
        Assert.True(New Diagnosa() With {.kddiagnosa = dx, .nmdiagnosa = "Demam"}.Insert())
        Assert.True(New DiagnosaPasien() With {.Noreg = reg, .NoBukti = "B1", .Kddiagnosa = dx}.Insert())
        Dim m As New RekamMedis()
        Assert.Equal("08:30", Assert.Single(m.GetPrescription(reg).Rows)("jamresep"))
        Assert.Equal(lab, Assert.Single(m.GetLaboratoryTest(reg).Rows)("nolab"))
        ' Code "01" sums the service lines: the two B1 lines with quantities 1 and 2 give a single
        ' row with Qty 3.
        Assert.Equal(3D, CDec(Assert.Single(m.GetTransaction(reg, "01").Rows)("Qty")))
        ' Code "04" needs the prescription number. The drug name is built from its description,
        ' strength and unit, and a True jenis is shown as "R/".
        Dim rx = Assert.Single(m.GetTransaction(reg, "04", rsp).Rows)
        Assert.Equal({"Parasetamol 500 mg", "R/"}, {rx("NmBarang"), rx("Jenis")})
        ' Code "02" lists the drugs in md_dttrobatrj.
        Assert.Equal("Parasetamol", Assert.Single(m.GetTransaction(reg, "02").Rows)("NmLayan"))
        ' Code "99" lists the visit's diagnoses.
        Assert.Equal("Demam", Assert.Single(m.GetTransaction(reg, "99").Rows)("nmdiagnosa"))
        Assert.ThrowsAny(Of Exception)(Function() m.GetTransaction(reg, "XX"))
    End Sub

End Class
