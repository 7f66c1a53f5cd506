Imports System.Data.SqlTypes

''' <summary>Diagnoses and procedures of a visit, through the classes as a caller uses them.</summary>
Public Class ClinicalTests
    Inherits DbTest

    ''' <summary>
    ''' Each value is trimmed as text so that padded char columns compare equal to the keys they
    ''' were set from; Convert.ToString turns DBNull into an empty string.
    ''' </summary>
    Private Shared Function Values(ByVal dt As DataTable, ByVal column As String) As List(Of String)
        Return dt.Rows.Cast(Of DataRow)().Select(Function(r) Convert.ToString(r(column)).Trim()).ToList()
    End Function

    ''' <summary>
    ''' Wraps the first row's counter as a SqlDecimal for the classes whose Counter is SqlDecimal;
    ''' an empty table throws here.
    ''' </summary>
    Private Shared Function FirstCounter(ByVal dt As DataTable) As SqlDecimal
        Return New SqlDecimal(CDec(dt.Rows(0)("counter")))
    End Function

    <Fact>
    Public Sub DiagnosisMasterIsKeptThroughDiagnosaAndDiagnosaRI()
        Dim kd As String = NewKey("D")
        Dim d As New Diagnosa()
        d.kddiagnosa = kd : d.nmdiagnosa = "Typhoid" : d.penyakit = True : d.urutmorb = CShort(3) : d.nodtd = "001"
        Assert.True(d.Insert())
        ' DataTable.Select filters the listing with the key in quotes; NewKey keys hold no quote
        ' marks, so the filter expression parses.
        Dim row As DataRow = d.SelectAll().Select("kddiagnosa = '" & kd & "'")(0)
        Assert.Equal(3, CInt(row("urutmorb")))
        d.nmdiagnosa = "Typhoid fever"
        ' On an existing code, InsertUpdate changes the name, as Get_DynamicDiagnose then shows;
        ' on the new code kd2 below it creates the row.
        Assert.True(d.InsertUpdate())
        Assert.Equal("Typhoid fever", d.Get_DynamicDiagnose(kd, "nmdiagnosa").Rows(0)(0).ToString())
        Dim kd2 As String = NewKey("D")
        d.kddiagnosa = kd2
        Assert.True(d.InsertUpdate())
        Dim ri As New DiagnosaRI()
        ri.KdDiagnosa = kd2 : ri.NmDiagnosa = "Paratyphoid" : ri.Penyakit = False : ri.UrutMorb = CShort(5) : ri.NoDTD = "002"
        ri.Noreg = NewKey("RI")
        ' DiagnosaRI.Update rewrites the row that Diagnosa created for kd2, and its SelectAll then
        ' shows the new name, so both classes reach the same master row.
        Assert.True(ri.Update())
        row = ri.SelectAll().Select("kddiagnosa = '" & kd2 & "'")(0)
        Assert.Equal("Paratyphoid", row("nmdiagnosa").ToString())
        Assert.True(ri.Delete())
        Assert.DoesNotContain(kd2, Values(ri.SelectAll(), "kddiagnosa"))
        ' Insert puts kd2 back using the field values still held on ri from before the Delete.
        Assert.True(ri.Insert())
        Assert.Equal("Paratyphoid", ri.SelectAll().Select("kddiagnosa = '" & kd2 & "'")(0)("nmdiagnosa"))
        d.kddiagnosa = kd
        Assert.True(d.Delete())
        Assert.DoesNotContain(kd, Values(d.SelectAll(), "kddiagnosa"))
    End Sub

    <Fact>
    Public Sub RegistrationsAreFoundByRegistrationOrDiagnosisDate()
        Dim noreg As String = NewKey("RJ"), kd As String = NewKey("D")
        ' rj_reg is filled by raw SQL, and its registration date is the same day that
        ' d.tglregistrasi filters on below.
        Query("INSERT INTO rj_reg (noreg, norm, tglregistrasi) VALUES (@p0, @p1, @p2)", noreg, "NM" & noreg, New DateTime(2024, 5, 1))
        Dim p As New DiagnosaPasien()
        p.Norm = "NM" & noreg : p.Noreg = noreg : p.NoBukti = "B" & noreg : p.Kdjnsdiagnosa = "UTAMA" : p.Kddiagnosa = kd
        Assert.True(p.Insert())
        Dim d As New Diagnosa()
        d.tglregistrasi = New DateTime(2024, 5, 1)
        ' With "RJ_" and flag "1" the diagnosed registration is found; with flag "0", or with
        ' "RD_", it is not.
        Assert.Contains(noreg, Values(d.SelectByTglDiagnosaRM("RJ_", "1"), "noreg"))
        Assert.DoesNotContain(noreg, Values(d.SelectByTglDiagnosaRM("RJ_", "0"), "noreg"))
        Assert.DoesNotContain(noreg, Values(d.SelectByTglDiagnosaRM("RD_", "1"), "noreg"))
    End Sub

    <Fact>
    Public Sub OutpatientDiagnosesAreRecordedUpdatedListedAndDeleted()
        Dim noreg As String = NewKey("RJ"), kd As String = NewKey("D"), kd2 As String = NewKey("D")
        Dim p As New DiagnosaPasien()
        p.Norm = "NM" & noreg : p.Noreg = noreg : p.NoBukti = "B" & noreg : p.Kdjnsdiagnosa = "UTAMA" : p.Kddiagnosa = kd
        p.Kasuslama = False : p.legalitas = True : p.kasus = "BARU" : p.Kddokter = "DR1" : p.Usrinsert = "test"
        Assert.True(p.Insert())
        ' Insert fills p.Counter with the new row's counter; the second insert must get a larger
        ' one.
        Dim first As Decimal = p.Counter
        Assert.True(first > 0)
        p.Kddiagnosa = kd2 : p.Kdjnsdiagnosa = "SEKUNDER"
        Assert.True(p.Insert())
        Assert.True(p.Counter > first)
        Assert.Equal(2, p.SelectByNoRegNoBukti().Rows.Count)
        ' Setting Counter back to first makes Update address the first row, and Kddiagnosa is
        ' reset to kd so SelectByNoRegNKdDiagnosa finds that row again.
        p.Counter = first : p.Kddiagnosa = kd : p.Kdmorf = "M1"
        Assert.True(p.Update())
        Assert.Equal("M1", p.SelectByNoRegNKdDiagnosa().Rows(0)("kdmorf").ToString())
        Assert.Single(p.selectDiag_forKasusLama().Rows)
        ' Delete, followed by DeleteByID with Kddiagnosa set to kd2, must leave no rows under this
        ' registration and receipt.
        Assert.True(p.Delete())
        p.Kddiagnosa = kd2
        Assert.True(p.DeleteByID())
        Assert.Empty(p.SelectByNoRegNoBukti().Rows)
    End Sub

    <Fact>
    Public Sub DiagnosaPasienRecordsEmergencyAndInpatientDiagnoses()
        Dim noreg As String = NewKey("RD"), kd As String = NewKey("D")
        Dim p As New DiagnosaPasien()
        ' The emergency and inpatient inserts read Jndiagnosa, not Kdjnsdiagnosa, as the diagnosis
        ' type.
        p.Noreg = noreg : p.Norm = "NM" & noreg : p.Jndiagnosa = "UTAMA" : p.Kddiagnosa = kd : p.Kasuslama = False
        ' InsertRD writes the row that DiagnosaRD.SelectByNoReg reads back.
        Assert.True(p.InsertRD())
        Dim rd As New DiagnosaRD()
        rd.Noreg = noreg
        Assert.Equal(kd, rd.SelectByNoReg().Rows(0)("kddiagnosa").ToString())
        ' InsertRI writes the inpatient row that DiagnosaRI reads back with jndiagnosa "UTAMA".
        Assert.True(p.InsertRI())
        Dim ri As New DiagnosaRI()
        ri.Noreg = noreg
        Dim rows As DataTable = ri.SelectByNoReg()
        Assert.Equal("UTAMA", rows.Rows(0)("jndiagnosa").ToString())
        Assert.Contains(noreg, Values(p.SelectAll(), "noreg"))
        ri.Counter = FirstCounter(rows)
        ' After TransDelete on the inpatient row's counter, DiagnosaPasien.SelectByNoReg finds
        ' nothing for this registration.
        Assert.True(ri.TransDelete())
        Assert.Empty(p.SelectByNoReg().Rows)
    End Sub

    <Fact>
    Public Sub SupportUnitDiagnosesAreMaintained()
        Dim md As New DiagnosaMD()
        md.Noreg = NewKey("MD") : md.KdJnsDiagnosa = "UTAMA" : md.KdDiagnosa = "A01" : md.Kasuslama = False
        Assert.True(md.Insert())
        ' Insert is not relied on to fill Counter; the counter is read back from the rows so that
        ' Update and Delete address the inserted row.
        md.Counter = FirstCounter(md.SelectByNoReg())
        md.KdDiagnosa = "A02"
        Assert.True(md.Update())
        Assert.Equal("A02", md.SelectByNoReg().Rows(0)("kddiagnosa").ToString())
        Assert.Contains(md.Noreg.Value, Values(md.SelectAll(), "noreg"))
        Assert.True(md.Delete())
        Assert.Empty(md.SelectByNoReg().Rows)
    End Sub

    <Fact>
    Public Sub EmergencyDiagnosesAreMaintainedAndTheMainOneIsFound()
        Dim noreg As String = NewKey("RD"), kd As String = NewKey("D")
        ' The main-diagnosis type code comes from SetVar under "kdjnsdiagutama" for "RS_", so the
        ' test follows whatever the configuration holds.
        Dim utama As String = New SetVar().GetValue("kdjnsdiagutama", "RS_")
        Dim rd As New DiagnosaRD()
        rd.Noreg = noreg : rd.Norm = "NM" & noreg : rd.Jndiagnosa = "LAIN" : rd.Kddiagnosa = kd : rd.Kasuslama = False
        Assert.True(rd.Insert())
        rd.Jndiagnosa = utama : rd.Kddiagnosa = "A09"
        Assert.True(rd.Insert())
        ' SelectByCounter returns A09, the second insert, so Insert leaves Counter on the row it
        ' last added.
        Assert.Equal("A09", rd.SelectByCounter().Rows(0)("kddiagnosa").ToString())
        Dim main As DataTable = rd.SelectByNoRegDiagnosaUtama()
        Assert.Equal("A09", main.Rows(0)("kddiagnosa").ToString())
        ' Of the two rows, only the one with the main type is returned.
        Assert.Single(main.Rows)
        ' Kddiagnosa is still A09 here, so this lookup yields the main row, whose counter is then
        ' used by Update.
        rd.Counter = FirstCounter(rd.SelectByNoRegNKdDiagnosa())
        rd.Kdmorf = "M2" : rd.Usrupdate = "test"
        Assert.True(rd.Update())
        Assert.Equal("M2", rd.SelectByCounter().Rows(0)("kdmorf").ToString())
        Assert.Contains(noreg, Values(rd.SelectAll(), "noreg"))
        rd.Kddiagnosa = kd
        ' With Kddiagnosa switched back to kd, SelectForKasusLama finds exactly one row.
        Assert.Single(rd.SelectForKasusLama().Rows)
        Assert.True(rd.Delete())
        ' Delete removes one of the two rows, leaving a single row for the registration.
        Assert.Single(rd.SelectByNoReg().Rows)
    End Sub

    <Fact>
    Public Sub OutpatientProceduresAreMaintained()
        Dim noreg As String = NewKey("RJ")
        Dim t As New TindakanPasien()
        t.Norm = "NM" & noreg : t.NoReg = noreg : t.NoBukti = "B" & noreg : t.KdTindakan = "T01" : t.Cito = False
        t.TglMulaiOpr = New DateTime(2024, 5, 1, 8, 30, 0) : t.Keterangan = "awal" : t.UsrInsert = "test"
        Assert.True(t.Insert())
        Assert.True(t.Counter > 0)
        ' A new instance is used, showing that GetTindakanPasienData works from the noreg argument
        ' alone; the 08:30 time of day must survive the round trip.
        Assert.Equal(New DateTime(2024, 5, 1, 8, 30, 0), CDate(New TindakanPasien().GetTindakanPasienData(noreg).Rows(0)("tglmulaiopr")))
        t.Keterangan = "ubah" : t.UsrUpdate = "test"
        Assert.True(t.Update())
        Assert.Equal("ubah", t.SelectTindakanByNoRegNNoBukti().Rows(0)("keterangan").ToString())
        Assert.True(t.Delete())
        Assert.Empty(t.GetTindakanPasienData(noreg).Rows)
        Assert.True(t.Insert())
        Dim p As New DiagnosaPasien()
        p.Noreg = noreg : p.NoBukti = "B" & noreg
        ' The reinserted procedure is also listed by DiagnosaPasien.SelectTindakanByNoRegNNoBukti,
        ' which only needs Noreg and NoBukti to be set.
        Assert.Single(p.SelectTindakanByNoRegNNoBukti().Rows)
        Assert.True(t.DeleteByID())
        ' The overload taking a receipt number must also come back empty after DeleteByID.
        Assert.Empty(t.GetTindakanPasienData(noreg, "B" & noreg).Rows)
    End Sub

    <Fact>
    Public Sub SupportUnitProceduresKeepTheirOperationDates()
        Dim md As New TindakkanMD()
        md.Noreg = NewKey("MD") : md.KdTindakan = "T01" : md.Cito = True : md.UsrInsert = "test"
        md.TglMulaiOperasi = New DateTime(2024, 5, 1, 9, 0, 0) : md.TglAkhirOperasi = New DateTime(2024, 5, 1, 10, 0, 0)
        Assert.True(md.Insert())
        Dim row As DataRow = md.SelectByNoReg().Rows(0)
        ' TglAkhirOperasi is stored in the column tglakhiropr.
        Assert.Equal(New DateTime(2024, 5, 1, 10, 0, 0), CDate(row("tglakhiropr")))
        ' Counter is taken from the stored row so that Update and Delete address it.
        md.Counter = New SqlDecimal(CDec(row("counter")))
        md.TglMulaiOperasi = New DateTime(2024, 5, 2, 9, 0, 0) : md.UsrUpdate = "test"
        Assert.True(md.Update())
        Assert.Equal(New DateTime(2024, 5, 2, 9, 0, 0), CDate(md.SelectByNoReg().Rows(0)("tglmulaiopr")))
        Assert.Contains(md.Noreg.Value, Values(md.SelectAll(), "noreg"))
        Assert.True(md.Delete())
        Assert.Empty(md.SelectByNoReg().Rows)
    End Sub

    <Fact>
    Public Sub SupportProceduresAreNumberedFromTheLastCounter()
        Dim t As New TindakkanPenunjang()
        t.Tglinsert = Date.Today
        ' NewCounter is the yyMMdd of Tglinsert followed by a four-digit sequence.
        Dim first As String = t.NewCounter
        Assert.StartsWith(Format(Date.Today, "yyMMdd"), first)
        t.Counter = first : t.app = "RJ_" : t.noreg = NewKey("RJ") : t.kdpmedis = "LAB" : t.kddokter = "DR1"
        t.kdtindakan = "T01" : t.qtytindakan = 2 : t.kdaktiva = "AK1" : t.qtyaktiva = 1
        t.tglmulaitindakan = Date.Today : t.tglakhirtindakan = Date.Today : t.jammulaitindakan = "08:00"
        t.jamakhirtindakan = "09:00" : t.Usrinsert = "test" : t.Usrupdate = "test"
        Assert.True(t.Insert())
        ' The next counter is the last counter's final four digits plus one, padded by "0###":
        ' 2405010007 is followed by 2405010008.
        Assert.Equal(Format(Date.Today, "yyMMdd") & Format(CInt(Right(first, 4)) + 1, "0###"), t.NewCounter)
        t.qtytindakan = 5
        Assert.True(t.Update())
        Dim loaded As New TindakkanPenunjang()
        loaded.Counter = first
        ' SelectOne, given only a Counter, loads noreg and qtytindakan onto the instance and also
        ' returns the row as a table.
        loaded.SelectOne()
        Assert.Equal(t.noreg, loaded.noreg)
        Assert.Equal(5, loaded.qtytindakan)
        Assert.Single(t.SelectByNoRegApp().Rows)
        Assert.Contains(first, Values(t.SelectAll(), "counter"))
        Assert.True(t.Delete())
        Assert.Empty(loaded.SelectOne().Rows)
    End Sub

    <Fact>
    Public Sub EmergencyProceduresAreMaintainedAndNeedANote()
        Dim rd As New TindakkanRD()
        rd.noreg = NewKey("RD") : rd.norm = "NM1" : rd.KdTindakan = "T01" : rd.Cito = False
        rd.TglOperasi = New DateTime(2024, 5, 1, 7, 0, 0)
        ' Insert without a Keterangan throws, so a note is required before an emergency procedure
        ' can be stored.
        Assert.ThrowsAny(Of Exception)(Sub() rd.Insert())
        rd.Keterangan = "jahit"
        Assert.True(rd.Insert())
        Dim row As DataRow = rd.SelectByNoReg().Rows(0)
        Assert.Equal(New DateTime(2024, 5, 1, 7, 0, 0), CDate(row("tglopr")))
        ' Insert leaves rd.Counter equal to the stored row's counter.
        Assert.Equal(CDec(row("counter")), rd.Counter.Value)
        rd.Counter = New SqlDecimal(CDec(row("counter")))
        rd.Keterangan = "jahit ulang"
        Assert.True(rd.Update())
        Assert.Equal("jahit ulang", rd.SelectByNoReg().Rows(0)("keterangan").ToString())
        rd.Keterangan = "  jahit"
        Assert.True(rd.Update())
        ' Leading spaces in the note are kept by Update and are not trimmed away.
        Assert.Equal("  jahit", rd.SelectByNoReg().Rows(0)("keterangan").ToString())
        Assert.Contains(rd.noreg.Value, Values(rd.SelectAll(), "noreg"))
        Assert.True(rd.Delete())
        Assert.Empty(rd.SelectByNoReg().Rows)
    End Sub

    <Fact>
    Public Sub InpatientProceduresAreMaintained()
        Dim ri As New TindakkanRI()
        ri.noreg = NewKey("RI") : ri.KdTindakan = "T01" : ri.Cito = False : ri.Keterangan = "awal" : ri.Usrinsert = "test"
        ri.TglMulaiOperasi = New DateTime(2024, 5, 1, 7, 0, 0)
        Assert.True(ri.Insert())
        ' Insert fills Counter, which Update and Delete then use.
        Assert.False(ri.Counter.IsNull)
        Assert.Equal(New DateTime(2024, 5, 1, 7, 0, 0), CDate(ri.SelectByNoReg().Rows(0)("tglmulaioperasi")))
        ri.TglAkhirOperasi = New DateTime(2024, 5, 1, 8, 0, 0) : ri.Usrupdate = "test"
        Assert.True(ri.Update())
        Assert.Equal(New DateTime(2024, 5, 1, 8, 0, 0), CDate(ri.SelectByNoReg().Rows(0)("tglakhiroperasi")))
        Assert.Contains(ri.noreg.Value, Values(ri.SelectAll(), "noreg"))
        Assert.True(ri.Delete())
        Assert.Empty(ri.SelectByNoReg().Rows)
    End Sub

End Class
