Imports System.Data.SqlTypes

''' <summary>Registrations, discharges, bookings and check-up appointments through the SQL Server stand-in.</summary>
Public Class RegistrationTests
    Inherits DbTest

    ''' <summary>
    ''' Returns the first row's first column, or the named column. It throws on an empty table.
    ''' </summary>
    Private Shared Function First(ByVal t As DataTable, Optional ByVal column As String = Nothing) As Object
        Return If(column Is Nothing, t.Rows(0)(0), t.Rows(0)(column))
    End Function

    ''' <summary>
    ''' Loads every inpatient registration and filters in memory. It returns Nothing when none
    ''' matches, which is what the final check of the guarantor test relies on.
    ''' </summary>
    Private Shared Function RiRow(ByVal noreg As String) As DataRow
        Return New RegistrasiRi().SelectAll().Select("noreg = '" & noreg & "'").FirstOrDefault()
    End Function

    ''' <summary>
    ''' One registration number is stored in every registration table so that each dynamic getter
    ''' has a row to read. Each getter returns the single column it is asked for.
    ''' </summary>
    <Fact>
    Public Sub ReadsOneFieldOfARegistrationClinicAndStandardField()
        Dim noreg = NewKey("RG"), norm = NewKey("N"), poli = NewKey("P"), kd = NewKey("F")
        PatientsTests.NewPasien(norm, "Siti")
        For Each t In {"rj_reg", "rd_reg", "md_reg"}
            Query("INSERT INTO " & t & " (noreg, norm) VALUES (@p0, @p1)", noreg, norm)
        Next
        Assert.True(New RegistrasiRi() With {.Noreg = noreg, .Norm = norm}.Insert())
        Assert.True(New Poliklinik_RS() With {.Kdpoli = poli, .Nmpoli = "Anak"}.Insert())
        Assert.True(New FieldReport() With {.KdField = kd, .kdUser = "01", .nmkduser = "Tablet"}.Insert_dt())
        Dim r As New Registrasi()
        Assert.Equal(norm, First(r.Get_DynamicRJREG_MedicalRecord(noreg, "norm", 1)))
        Assert.Equal(norm, First(r.Get_DynamicRIREG_MedicalRecord(noreg, "norm", 1)))
        Assert.Equal(norm, First(r.Get_DynamicRDREG_MedicalRecord(noreg, "norm", 1)))
        ' With 2 as the last argument, the column nama resolves to the patient's name stored by
        ' NewPasien.
        Assert.Equal("Siti", First(r.Get_DynamicMDREG_MedicalRecord(noreg, "nama", 2)))
        Assert.Equal("Anak", First(r.Get_DynamicPoli(poli, "nmpoli")))
        Assert.Equal("Tablet", First(r.Get_DinamicStandarField("01", kd, "nmkduser")))
    End Sub

    ''' <summary>
    ''' Select_hdTrans_byNoregKdpoli keeps only the header whose clinic matches, so B1 is kept and
    ''' B2 is not. The diagnosis returned is Demam: it sits under B1, and it is the only one of the
    ''' three codes with a row in Diagnosa.
    ''' </summary>
    <Fact>
    Public Sub ReadsAVisitsTransactionHeadersPaymentsAndInitialDiagnosis()
        Dim noreg = NewKey("RJ"), poli = NewKey("P"), dx = NewKey("D")
        Query("INSERT INTO rj_transhd (noreg, nobukti, kdpoli, kddokter) VALUES (@p0, 'B1', @p1, 'DR1'), (@p0, 'B2', 'X', 'DR2')", noreg, poli)
        ' The payment's appid RJ is the value later passed to GetPaymentByNoreg.
        Query("INSERT INTO pembayaran (nobayar, noreg, appid, jumlah) VALUES (@p0, @p1, 'RJ', 50000)", noreg, noreg)
        Assert.True(New Diagnosa() With {.kddiagnosa = dx, .nmdiagnosa = "Demam", .penyakit = True, .urutmorb = 1, .nodtd = "1"}.InsertUpdate())
        For Each d In {"B2|Z", "B1|" & dx, "B1|Y"}
            Assert.True(New DiagnosaPasien() With {.Noreg = noreg, .NoBukti = d.Split("|"c)(0), .Kddiagnosa = d.Split("|"c)(1)}.Insert())
        Next
        Dim r As New Registrasi() With {.NoReg = noreg}
        Dim hd = r.Select_hdTrans_byNoregKdpoli(noreg, poli)
        Assert.Equal(1, hd.Rows.Count)
        Assert.Equal("B1", First(hd, "nobukti"))
        Assert.Equal(50000D, CDec(First(r.GetPaymentByNoreg("RJ"), "jumlah")))
        Dim t As New Transaksi() With {.NoReg = noreg, .kdpoli = poli, .app = "RJ"}
        Assert.Equal("Demam", First(t.SelectDiagnosaAwalByNoreg(), "nmdiagnosa"))
        Assert.Equal("DR1", First(t.Get_No_Bukti_With_Two_Parameter(noreg, poli), "kddokter"))
        Assert.Equal(poli, First(t.Get_RJ_Transhd_With_Two_Parameter(noreg, "B1", "kdpoli")))
    End Sub

    ''' <summary>
    ''' Both rj_reg and rd_reg hold this registration number. The discharge data and KIA status are
    ''' read back from rj_reg, and the emergency disposition from rd_reg's tdklanjut and kdnkeluar
    ''' columns.
    ''' </summary>
    <Fact>
    Public Sub RecordsOutpatientDischargeKiaStatusAndEmergencyDisposition()
        Dim noreg = NewKey("RJ")
        Query("INSERT INTO rj_reg (noreg) VALUES (@p0)", noreg)
        Query("INSERT INTO rd_reg (noreg) VALUES (@p0)", noreg)
        Dim r As New Registrasi() With {.NoReg = noreg, .tglkeluar = New SqlDateTime(#5/14/2025#), .JamKeluar = "10:30",
            .kdkdnkeluar = "01", .kdcarakeluar = "02", .kdtdklanjut = "03", .Catatan = "sembuh", .UsrUpdate = "tester",
            .StatusKIA = "K1", .DokterRawat = "DR1", .Kdkeadaankeluar = "04", .TindakLanjut = "RAWAT"}
        Assert.True(r.Update_PasienKeluar())
        Assert.True(CBool(r.UpdateStatusKIA()))
        Assert.True(r.UpdateKeadaanKeluarRD())
        Assert.Equal("10:30", First(r.Get_DynamicRJREG_MedicalRecord(noreg, "jamkeluar", 1)))
        Assert.Equal("K1", First(r.Get_DynamicRJREG_MedicalRecord(noreg, "statuskia", 1)))
        Assert.Equal("RAWAT", First(r.Get_DynamicRDREG_MedicalRecord(noreg, "tdklanjut", 1)))
        Assert.Equal("04", First(r.Get_DynamicRDREG_MedicalRecord(noreg, "kdnkeluar", 1)))
    End Sub

    ''' <summary>An inpatient in bed nott (status 02), and a Registrasi set up to discharge him (room not set).</summary>
    Private Shared Function Inpatient(ByVal noreg As String, ByVal nott As String) As Registrasi
        ' Stores an undischarged inpatient whose bed has status 02 and holds the registration
        ' number. The returned object has Keluar True but no room or date, so each caller decides
        ' what to add.
        Assert.True(New RegistrasiRi() With {.Noreg = noreg, .Norm = "N" & noreg, .Keluar = False, .Nott = nott}.Insert())
        Query("INSERT INTO ri_ttidur (nott, statustt, noreg) VALUES (@p0, '02', @p1)", nott, noreg)
        Return New Registrasi() With {.NoReg = noreg, .Norm = "N" & noreg, .Keluar = True, .Nott = nott,
            .Kdkelas = "K1", .Kdsmf = "S1", .UsrUpdate = "tester", .kdcarakeluar = "01"}
    End Function

    ''' <summary>
    ''' The discharge condition code decides the bed-history row. With 04, tipetr is 05 and matik48
    ''' is 1; with 05, tipetr is 05 and matil48 is 1; with 01, tipetr is 06 and both are 0. In every
    ''' case the bed goes to 03 with an empty registration number.
    ''' </summary>
    <Theory>
    <InlineData("04", "05", 1, 0)>
    <InlineData("05", "05", 0, 1)>
    <InlineData("01", "06", 0, 0)>
    Public Sub DischargesAnInpatientInOneTransaction(code As String, tipetr As String, matik48 As Integer, matil48 As Integer)
        Dim noreg = NewKey("RI"), nott = NewKey("T")
        Dim r = Inpatient(noreg, nott)
        r.Kdruang = "R1" : r.tglkeluar = New SqlDateTime(#5/14/2025#) : r.JamKeluar = "09:15" : r.Kdkeadaankeluar = code
        Assert.True(r.UpdatePasienPulang())
        Assert.True(CBool(RiRow(noreg)("keluar")))
        Assert.Equal(code, RiRow(noreg)("kdkeadaankeluar"))
        Dim bed = Query("SELECT statustt, noreg FROM ri_ttidur WHERE nott = @p0", nott).Rows(0)
        Assert.Equal(New Object() {"03", ""}, {bed(0), bed(1)})
        Dim h = Query("SELECT tipetr, matik48, matil48, jam, tgl FROM ri_historytempattidur WHERE noreg = @p0", noreg).Rows(0)
        ' The two counters are read back as Short, and the time and date come from the discharge
        ' values.
        Assert.Equal(New Object() {tipetr, CShort(matik48), CShort(matil48), "09:15", #5/14/2025#}, h.ItemArray)
    End Sub

    ''' <summary>
    ''' Without a room, the fourth step fails. The registration is still not discharged and the bed
    ''' is still 02, so the earlier steps were undone. A later call that saves only the resume must
    ''' still succeed.
    ''' </summary>
    <Fact>
    Public Sub InpatientDischargeRollsBackWhenAStepFailsAndTheResumeIsSavedLater()
        Dim noreg = NewKey("RI"), nott = NewKey("T")
        Dim r = Inpatient(noreg, nott)
        ' No room: the bed-history row, the last of the four steps, is refused.
        Assert.ThrowsAny(Of Exception)(Function() r.UpdatePasienPulang())
        Assert.False(CBool(RiRow(noreg)("keluar")))
        Assert.Equal("02", First(Query("SELECT statustt FROM ri_ttidur WHERE nott = @p0", nott)))
        ' A discharge date without the discharge condition is refused, and the connection is left closed.
        r.Kdruang = "R1" : r.tglkeluar = New SqlDateTime(#5/14/2025#)
        Assert.ThrowsAny(Of Exception)(Function() r.UpdatePasienPulang())
        r.ResumeKeterangan = "stabil" : r.ResumeTindakkan = "infus" : r.ResumeSaran = "kontrol" : r.ResumeObat = "parasetamol"
        ' UpdateResumePasienRI writes four resume columns; ResumeTindakkan is stored as
        ' resumetindakanterapi.
        Assert.True(r.UpdateResumePasienRI())
        Dim row = RiRow(noreg)
        Assert.Equal(New Object() {"stabil", "infus", "kontrol", "parasetamol"},
                     {row("resumeketerangan"), row("resumetindakanterapi"), row("resumesaran"), row("resumeobat")})
    End Sub

    ''' <summary>
    ''' Update changes the room and discharge date while keeping the admission time and date. The
    ''' guarantor row is keyed by noreg and counter, and its Update changes the institution while
    ''' keeping the ceiling of 1000000.
    ''' </summary>
    <Fact>
    Public Sub MaintainsAnInpatientRegistrationAndItsGuarantor()
        Dim noreg = NewKey("RI")
        Dim ri As New RegistrasiRi() With {.Noreg = noreg, .Norm = "N1", .TglMasuk = New SqlDateTime(#5/1/2025#),
            .Jammasuk = "08:00", .Kdruang = "R1", .Batal = False}
        Assert.True(ri.Insert())
        ri.Kdruang = "R2" : ri.Tglkeluar = New SqlDateTime(#5/3/2025#)
        Assert.True(ri.Update())
        Dim row = RiRow(noreg)
        Assert.Equal(New Object() {"R2", "08:00", #5/1/2025#, #5/3/2025#}, {row("kdruang"), row("jammasuk"), row("tglmasuk"), row("tglkeluar")})
        Dim p As New PenjaminBayarRi() With {.Noreg = noreg, .Counter = New SqlDecimal(1), .Kdinstansi = "I1",
            .Plafon = New SqlMoney(1000000D), .Tglmulai = New SqlDateTime(#5/1/2025#)}
        Assert.True(p.Insert())
        p.Kdinstansi = "I2"
        Assert.True(p.Update())
        Dim g = p.SelectAll().Select("noreg = '" & noreg & "'").Single()
        Assert.Equal(New Object() {"I2", 1000000D}, {g("kdinstansi"), g("plafon")})
        ' The guarantor is deleted before the registration it refers to.
        Assert.True(p.Delete())
        Assert.True(ri.Delete())
        Assert.Empty(p.SelectAll().Select("noreg = '" & noreg & "'"))
        Assert.Null(RiRow(noreg))
    End Sub

    ''' <summary>
    ''' SelectAppNumber throws when TglApp is not set. With a date, the number starts with its
    ''' yyMMdd. Once that number is stored, it is the day's maximum, and the next number is exactly
    ''' one higher.
    ''' </summary>
    <Fact>
    Public Sub NumbersBookingsPerDay()
        Assert.ThrowsAny(Of Exception)(Function() New Appointment().SelectAppNumber())
        Dim a As New Appointment() With {.TglApp = New SqlDateTime(Date.Today)}
        Dim no = a.SelectAppNumber()
        Assert.StartsWith(Date.Today.ToString("yyMMdd"), no)
        Query("INSERT INTO rj_appointment (noapp, tglapp) VALUES (@p0, @p1)", no, Date.Today)
        Assert.Equal(no, a.SelectMaxAppNumber())
        Assert.Equal(CLng(no) + 1, CLng(a.SelectAppNumber()))
        a.NoApp = no
        Assert.True(a.Delete())
    End Sub

    <Fact>
    Public Sub MaintainsAndSearchesBookings()
        Dim noapp = NewKey("A"), dokter = NewKey("D"), norm = NewKey("N"), nama = NewKey("Budi"), day = #1/2/2030#
        Query("INSERT INTO rj_appointment (noapp, tglapp) VALUES (@p0, @p1)", noapp, day)
        ' Update is called on a row inserted with only its number and date, and it fills in every
        ' other field.
        Dim a As New Appointment() With {.NoApp = noapp, .TglApp = New SqlDateTime(day), .JamApp = "09:00", .Shift = "1",
            .KdTipeVisit = "01", .NoRM = norm, .Nama = nama, .Marga = "S", .KdSeks = "L", .TglLahir = New SqlDateTime(#1/1/1990#),
            .UmurTahun = 40, .UmurBulan = 0, .UmurHari = 0, .NoTelp = "021", .NoHP = "08", .KdDokter = dokter, .KdPoli = "P1",
            .Batal = False, .Keterangan = "-", .LamaApp = "15", .Updater = "tester"}
        Assert.True(a.Update())
        ' Each of the four searches uses the values held in a and must return this booking as its
        ' first row.
        For Each t In {a.SelectAppByTglDokterPoliJam(), a.SelectByIfExists(), a.SelectAppByNama(), a.SelectAllAppointment()}
            Assert.Equal(noapp, First(t, "noapp"))
        Next
        Assert.Contains(noapp, a.SelectByTgl().Rows.Cast(Of DataRow).Select(Function(x) CStr(x("noapp"))))
        Assert.Contains(noapp, a.SelectAll().Rows.Cast(Of DataRow).Select(Function(x) CStr(x("noapp"))))
        a.Registrasi = True : a.NoRM = "X" & norm : a.Batal = True : a.JamApp = "10:00"
        ' These three partial updates set the registration flag, the record number, and the cancel
        ' flag together with the time; the cancelled-bookings search by doctor, date and shift
        ' then finds them all.
        a.Update_Reg() : a.UpdateNormApp() : a.Update_Batal_app_withJam()
        Dim c = a.SelectAppBatalByKdDokterNTglAppShift().Rows(0)
        Assert.Equal(New Object() {"10:00", "X" & norm, True, nama}, {c("jamapp"), c("norm"), c("registrasi"), c("nama")})
        ' Clearing Batal through Update_Batal_app takes the booking out of the cancelled list.
        a.Batal = False : a.Update_Batal_app()
        Assert.Empty(a.SelectAppBatalByKdDokterNTglAppShift().Rows)
        Assert.True(a.Delete())
        Assert.Empty(a.SelectAllAppointment().Rows)
    End Sub

    ''' <summary>
    ''' SelectGetDateServer puts the server date in TglApp. NewNoApp returns the initial of
    ''' transaction type 601, then yyMMdd, then a 4-digit counter. The counter rises by one between
    ''' two reads with no insert in between, so a first value ending 0005 is followed by 0006.
    ''' </summary>
    <Fact>
    Public Sub NumbersMaintainsAndNavigatesCheckupAppointments()
        Dim m As New AppointmentMCU()
        m.SelectGetDateServer()
        Assert.Equal(Date.Today, m.TglApp.Date)
        Dim tt As New TransactionType()
        tt.GetTransactionInitial("601")
        Dim first = m.NewNoApp, second = m.NewNoApp, nama = NewKey("Ani")
        Assert.Equal(tt.TransactionInitial & m.TglApp.ToString("yyMMdd"), first.Substring(0, first.Length - 4))
        Assert.Equal(CInt(Right(first, 4)) + 1, CInt(Right(second, 4)))
        For Each no In {first, second}
            m.NoApp = no : m.NoRM = "N1" : m.Nama = nama : m.Marga = "S" : m.KdSeks = "P" : m.NoTelepon = "021" : m.NoHP = "08"
            m.TglLahir = #3/4/1985# : m.UmurTahun = 40 : m.KdJmBayar = "01" : m.KdInstansi = "I1" : m.UsrInsert = "u" : m.UsrUpdate = "u"
            Assert.True(m.Insert())
        Next
        m.NoApp = first : m.Nama = nama & "X" : m.UmurBulan = 2
        Assert.True(m.Update())
        ' SelectOne with a direction moves from the current NoApp to the next or previous
        ' appointment and loads its fields into m.
        m.SelectOne(DRAVANIXRecStatus.NextRecord)
        Assert.Equal({second, nama}, {m.NoApp, m.Nama})
        m.SelectOne(DRAVANIXRecStatus.PreviousRecord)
        Assert.Equal({first, nama & "X", "2"}, {m.NoApp, m.Nama, CStr(m.UmurBulan)})
        m.Nama = nama
        ' Both appointments are returned, although the first one is stored with the longer name.
        Assert.Equal(2, m.SelectByNoRMNamaTglApp().Rows.Count)
        Assert.Contains(first, m.SelectAll().Rows.Cast(Of DataRow).Select(Function(x) CStr(x("noapp"))))
        m.Batal = True : m.IsRegistrasi = True
        ' And, not AndAlso, so both updates run even if the first one returns False.
        Assert.True(m.UpdateBatal() And m.UpdateIsRegistrasi())
        m.Batal = False : m.IsRegistrasi = False
        ' SelectOne without an argument reloads the current NoApp and overwrites the False values
        ' just set, so both flags must have been stored.
        m.SelectOne()
        Assert.True(m.Batal And m.IsRegistrasi)
        Query("INSERT INTO mcu_reg (noreg, noapp) VALUES (@p0, @p1)", NewKey("MC"), first)
        Assert.Equal(1, m.SelectRegistrasiByNoApp().Rows.Count)
        Assert.True(m.Delete())
        m.NoApp = second
        Assert.True(m.Delete())
        ' After both deletes, reading the second number returns an empty table.
        Assert.Empty(m.SelectOne().Rows)
    End Sub

    ''' <summary>
    ''' Service lines are keyed by NoApp and KdLayan, and both inserts use the quantity already on
    ''' m. UpdateDt and DeleteDt act only on the line whose KdLayan is current, so L1 stays with
    ''' quantity 3.
    ''' </summary>
    <Fact>
    Public Sub MaintainsACheckupAppointmentsServiceLines()
        Dim m As New AppointmentMCU() With {.NoApp = NewKey("M"), .UsrInsert = "u", .UsrUpdate = "u", .Qty = 1}
        For Each kd In {"L1", "L2"}
            m.KdLayan = kd
            Assert.True(m.InsertDt())
        Next
        m.KdLayan = "L1" : m.Qty = 3
        Assert.True(m.UpdateDt())
        Assert.Equal(3, CInt(First(m.SelectByNoAppKdLayan(), "qty")))
        m.KdLayan = "L2"
        Assert.True(m.DeleteDt())
        Assert.Equal({"L1"}, m.SelectByNoApp().Rows.Cast(Of DataRow).Select(Function(x) CStr(x("kdlayan"))))
    End Sub

End Class
