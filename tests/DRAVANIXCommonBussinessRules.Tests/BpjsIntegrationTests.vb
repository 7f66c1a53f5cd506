''' <summary>
''' BPJSIntegration against the insurance web-service stand-in (stubs/vclaim) and its data.json. All tests of the
''' class are in this one class, so they run one after another (NewWithSetting changes a setting briefly).
''' </summary>
Public Class BpjsIntegrationTests
    Inherits DbTest

    ''' <summary>
    ''' These card numbers are held in the service's test data. The lookups expect Budi to resolve
    ''' to an active participant and the NIK lookup to return Siti's card.
    ''' </summary>
    Private Const Budi As String = "0001234500011", Siti As String = "0001234500022"
    ''' <summary>
    ''' SEP dates go to the service as yyyy-MM-dd text. The value is taken once per test instance.
    ''' </summary>
    Private ReadOnly Today As String = DateTime.Today.ToString("yyyy-MM-dd")

    ''' <summary>A new SEP of the card made through GenerateSEP; the instance keeps its fields for later calls.</summary>
    Private Function NewSep(ByVal kartu As String, Optional ByVal noRM As String = "") As BPJSIntegration
        Dim b As New BPJSIntegration()
        ' Fills the fields that GenerateSEP sends. strNoRM stays "" unless a test needs a record
        ' number tied to the SEP, as the grouper test does.
        b.strNoKartu = kartu : b.strTglSep = Today : b.strKdJnsPelayanan = "2" : b.strKdPoli = "INT"
        b.strKdDiagAwal = "I10" : b.strKdKelas = "1" : b.strNoRM = noRM : b.strUser = "test"
        Dim r = b.GenerateSEP()
        ' GenerateSEP stores the new number in strNoSEP, so the expected "1|<SEP>|OK" is built
        ' from that field after the call. The returned instance keeps every field for the update
        ' and delete calls that follow.
        Assert.Equal("1|" & b.strNoSEP & "|OK", r)
        Return b
    End Function

    Private Function Visit(ByVal dt As DataTable, ByVal noSep As String) As DataRow()
        ' A card's history holds every SEP that earlier tests created on it, so each check picks
        ' out its own SEP by number.
        Return dt.Select("noSEP = '" & noSep & "'")
    End Function

    <Fact>
    Public Sub LooksUpParticipantsByCardAndNik()
        ' One instance serves every lookup, and each call overwrites the participant fields. Each
        ' assertion therefore follows the call it checks; for example, strNoKartu turns to Siti
        ' after the NIK lookup.
        Dim b As New BPJSIntegration()
        Assert.StartsWith("1|", b.GetPesertaByNoKartu(Budi))
        Assert.Equal("BUDI SANTOSO", b.strNama) : Assert.Equal("AKTIF", b.nmStatusPeserta)
        Assert.StartsWith("1|", b.GetPesertaByNIK("3171015507920002"))
        Assert.Equal(Siti, b.strNoKartu) : Assert.Equal("3", b.strKdKelas)
        Assert.StartsWith("1|", b.GetPesertaVclaimByNoKartu(Budi, Today))
        Assert.Equal("00012345", b.strNoRM) : Assert.Equal("0114U002", b.strKdRujukan)
        Assert.StartsWith("1|", b.GetPesertaVclaimByNIK("3171015507920002", Today))
        Assert.Equal("DM", b.strProlanisPRB) : Assert.Equal("DINSOS DKI", b.strdinsos)
    End Sub

    <Fact>
    Public Sub AParticipantTheServiceDoesNotHoldIsNotFound()
        Dim b As New BPJSIntegration()
        Dim r = b.GetPesertaVclaimByNoKartu("0009999999999", Today)
        ' For an unknown card the string lookups return a "0|" result. The visit-history method
        ' returns Nothing, which it does for a null response or a failed request.
        Assert.StartsWith("0|", r) : Assert.EndsWith("|Peserta tidak ditemukan", r)
        Assert.StartsWith("0|", b.GetPesertaByNoKartu("0009999999999"))
        Assert.StartsWith("0|", b.GetPesertaByNIK("3171019999999999"))
        Assert.Null(b.GetRiwayatKunjunganVclaimByNoKartu("0009999999999"))
    End Sub

    ''' <summary>A BPJSIntegration made while the setting kode briefly holds nilai.</summary>
    Private Function NewWithSetting(ByVal kode As String, ByVal nilai As String) As BPJSIntegration
        ' The UPDATE is reverted in the Finally as soon as the constructor returns. The tests
        ' still see the instance act on the changed value, so BPJSIntegration takes the setting in
        ' while it is constructed.
        Const sql As String = "UPDATE setvar SET nilai = @p0 WHERE app = 'RS_' AND kode = @p1"
        ' The current value is read before the change, so the Finally can write it back even when
        ' the constructor throws.
        Dim kept = New SetVar().GetValue(kode, "RS_")
        Query(sql, nilai, kode)
        Try
            Return New BPJSIntegration()
        Finally
            Query(sql, kept, kode)
        End Try
    End Function

    <Fact>
    Public Sub AWrongConsumerSecretIsRefused()
        Dim b = NewWithSetting("BPJS_ConsumerSecret", "not-the-secret")
        ' The refused request surfaces as this exact result string, with null in the body part and
        ' the not-found text, not as an exception.
        Assert.Equal("0|null|Peserta dengan Nomor Kartu " & Budi & " tidak ditemukan!", b.GetPesertaVclaimByNoKartu(Budi, Today))
    End Sub

    <Fact>
    Public Sub ReadsIncomingReferrals()
        Dim b As New BPJSIntegration()
        Assert.StartsWith("1|", b.getRujukanByNoRujukan("0114U0020725P000101", "1"))
        Assert.Equal("INT", b.strKdPoli) : Assert.Equal("0114U002", b.kdPerujuk) : Assert.Equal("AKTIF", b.nmStatusPeserta)
        Assert.StartsWith("0|", b.getRujukanByNoRujukan("0114U0020725P999999", "1"))
        Assert.StartsWith("1|", b.GetPesertaVclaimByNoRujukan("0102R0030725B000103", 1))
        Assert.Equal("JAN", b.strKdPoli) : Assert.Equal("RSUD KOTA", b.strNmRujukan) : Assert.Equal("2", b.kdLayan)
        Assert.StartsWith("1|", b.getRujukanByNoPeserta(Siti))
        Assert.Equal("0101P0010725P000102", b.strnoKunjungan)
        ' Rows(0) needs a non-empty list. A null response makes GetRujukanFaskes2 return Nothing,
        ' and .Rows would then throw.
        Assert.Equal("PENYAKIT DALAM", b.GetRujukanFaskes2(Budi, "1").Rows(0)("Spesialis"))
        Assert.Equal("RSUD KOTA", b.GetRujukanFaskes2(Budi, "2").Rows(0)("ppkPerujuk"))
    End Sub

    <Fact>
    Public Sub CreatesChangesAndDeletesAnOutgoingReferral()
        ' b creates and changes the referral. c is a fresh instance, so every read comes from the
        ' service and not from fields b already holds.
        Dim b = NewSep(Siti)
        b.strTglRujukan = Today : b.strppkDiRujuk = "0102R003" : b.strKodeDiagnosa = "A09" : b.strtipeRujukan = "0" : b.strKeterangan = "kontrol"
        Assert.StartsWith("1|", b.InsertRujukanSEP_VClaim())
        Dim no = b.strNoRujukan
        b.strKdPoli = "MAT"
        Assert.StartsWith("1|", b.UpdateRujukanSEP_VClaim())
        Dim c As New BPJSIntegration()
        Assert.StartsWith("1|", c.getRujukanByNoRujukan(no, "2"))
        Assert.Equal("MAT", c.strKdPoli) : Assert.Equal("A09", c.strKdDiagAwal) : Assert.Equal(Siti, c.strNoKartu)
        ' Deletion answers exactly "1|OK|OK". After that, the same number gives "0|" from
        ' GetPesertaVclaimByNoRujukan.
        Assert.Equal("1|OK|OK", b.DeleteRujukanSEP_VClaim())
        Assert.StartsWith("0|", c.GetPesertaVclaimByNoRujukan(no, 1))
        ' A note with quotes and a backslash reaches the service whole.
        b.strKeterangan = "kontrol ""ulang"" \ poli"
        Assert.StartsWith("1|", b.InsertRujukanSEP_VClaim())
        Assert.StartsWith("1|", b.UpdateRujukanSEP_VClaim())
        ' The note sent as strKeterangan is read back from strkeluhan on the reading instance.
        c.getRujukanByNoRujukan(b.strNoRujukan, "2") : Assert.Equal(b.strKeterangan, c.strkeluhan)
    End Sub

    <Fact>
    Public Sub CreatesChangesDischargesAndDeletesASep()
        ' Runs the SEP through update, read-back by two lookups, discharge, a discharge attempt
        ' against an unreachable address, deletion and creation again.
        Dim b = NewSep(Budi)
        Dim no = b.strNoSEP
        b.strKdDiagAwal = "E11.9" : b.strCatatan = "kontrol gula"
        Assert.Equal("1|" & no & "|OK", b.UpdateSEP())
        Dim c As New BPJSIntegration()
        Assert.StartsWith("1|", c.GetPesertaVclaimByNoSEP(no))
        Assert.Equal("kontrol gula", c.strCatatan) : Assert.StartsWith("Type 2 diabetes", c.strNmDiagAwal)
        Assert.StartsWith("1|", c.GetPesertaByNoSEP(no))
        Assert.Equal("PEGAWAI SWASTA", c.strNmJnsPeserta)
        b.strTglPulang = Today
        Assert.Equal("1|" & no & "|OK", b.UpdateTanggalPulang())
        ' The history row for this SEP holds the discharge date as a Date equal to today. Indexing
        ' with (0) throws if the SEP is missing from the history.
        Assert.Equal(DateTime.Today, Visit(c.GetRiwayatKunjunganByNoKartu(Budi), no)(0)("tglPulang"))
        Dim d = NewWithSetting("BPJS_URL", "http://127.0.0.1:1/")
        d.strNoSEP = no : d.strTglPulang = Today
        ' With no listener on loopback port 1, the discharge update cannot connect, and its result
        ' starts with "0|null|".
        Assert.StartsWith("0|null|", d.UpdateTanggalPulang())
        Assert.Equal("1|OK|OK", b.DeleteSEP())
        ' Reading a deleted SEP throws instead of returning a "0|" string. UpdateSEP on the same
        ' number returns the exact not-found result with an empty body part.
        Assert.ThrowsAny(Of Exception)(Function() c.GetPesertaVclaimByNoSEP(no))
        Assert.Equal("0||No. SEP tidak ditemukan", b.UpdateSEP())
        b.strCatatan = "kontrol ""gula"" \ puasa"
        ' GenerateSEP on the same instance issues a new SEP number. The update and the read-back
        ' of the quoted note then use that number.
        Assert.StartsWith("1|", b.GenerateSEP())
        Assert.Equal("1|" & b.strNoSEP & "|OK", b.UpdateSEP())
        c.GetPesertaVclaimByNoSEP(b.strNoSEP) : Assert.Equal(b.strCatatan, c.strCatatan)
    End Sub

    <Fact>
    Public Sub CreatesChangesAndDeletesAVclaimSep()
        Dim b As New BPJSIntegration()
        b.strNoKartu = Siti : b.strTglSep = Today : b.strKdJnsPelayanan = "2" : b.strKdKelas = "3" : b.strNoRM = "R1"
        ' GenerateVclaim also needs referral fields. The referral number and code here match the
        ' referral that the service lists for Siti.
        b.strasalRujukan = "1" : b.strTglRujukan = "2025-07-09" : b.strNoRujukan = "0101P0010725P000102" : b.strKdRujukan = "0101P001"
        b.strKdDiagAwal = "A09" : b.strKdPoli = "INT" : b.streksekutif = "0" : b.strUser = "test"
        Assert.StartsWith("1|", b.GenerateVclaim())
        Assert.Equal("SITI AMINAH", b.strNama) : Assert.Equal("INT", b.strKdPoli) : Assert.Equal("2", b.strKdJnsPelayanan)
        b.strCatatan = "naik kelas" : b.strKdKelas = "2"
        Assert.Equal("1|" & b.strNoSEP & "|OK", b.UpdateVclaim())
        Dim c As New BPJSIntegration()
        c.GetPesertaVclaimByNoSEP(b.strNoSEP)
        Assert.Equal("naik kelas", c.strCatatan) : Assert.Equal("2", c.strKdJnsPeserta)
        Assert.Equal("1|OK|OK", b.DeleteVclaimSEP())
        Assert.ThrowsAny(Of Exception)(Function() c.GetPesertaVclaimByNoSEP(b.strNoSEP))
        Assert.Equal("0||No. SEP tidak ditemukan", b.UpdateVclaim())
        b.strCatatan = "naik ""kelas"" \ 2"
        Assert.StartsWith("1|", b.GenerateVclaim())
        Assert.Equal("1|" & b.strNoSEP & "|OK", b.UpdateVclaim())
        c.GetPesertaVclaimByNoSEP(b.strNoSEP) : Assert.Equal(b.strCatatan, c.strCatatan)
    End Sub

    <Fact>
    Public Sub RequestsAndApprovesASep()
        Dim b As New BPJSIntegration()
        b.strNoKartu = Siti : b.strKdJnsPelayanan = "2" : b.strKeterangan = "SEP terlambat" : b.strUser = "test"
        ' The SEP date lies CInt(NewKey("")) days back, so NewKey("") must return text that CInt
        ' can convert. The second request takes a fresh shift.
        b.strTglSep = DateTime.Today.AddDays(-CInt(NewKey(""))).ToString("yyyy-MM-dd")
        ' Approving before any request exists for this card and date throws instead of returning a
        ' result string.
        Assert.ThrowsAny(Of Exception)(Function() b.AprovalPengajuanSEP_VClaim())
        ' Both the request and the approval return the card number in the middle part.
        Assert.Equal("1|" & Siti & "|OK", b.PengajuanSEP_VClaim())
        Assert.Equal("1|" & Siti & "|OK", b.AprovalPengajuanSEP_VClaim())
        b.strKeterangan = "SEP ""terlambat"" \ rujukan" : b.strTglSep = DateTime.Today.AddDays(-CInt(NewKey(""))).ToString("yyyy-MM-dd")
        Assert.Equal("1|" & Siti & "|OK", b.PengajuanSEP_VClaim())
        Assert.Equal("1|" & Siti & "|OK", b.AprovalPengajuanSEP_VClaim())
    End Sub

    <Fact>
    Public Sub ListsTheVisitHistoryOfACard()
        ' The SEP is created first so that its visit, dated today, shows up in the history.
        Dim no = NewSep(Budi).strNoSEP
        Dim b As New BPJSIntegration()
        Dim row = Visit(b.GetRiwayatKunjunganVclaimByNoKartu(Budi), no)(0)
        Assert.Equal("I10", row("kdDiagnosa")) : Assert.Equal("PENYAKIT DALAM", row("nmPoli")) : Assert.Equal(DateTime.Today, row("tglSEP"))
        ' A range of today to today includes the SEP because both bounds are inclusive. A range
        ' starting tomorrow leaves it out.
        Assert.Single(Visit(b.GetRiwayatKunjunganTglByNoKartu(Budi, DateTime.Today, DateTime.Today), no))
        Assert.Empty(Visit(b.GetRiwayatKunjunganTglByNoKartu(Budi, DateTime.Today.AddDays(1), DateTime.Today.AddDays(9)), no))
    End Sub

    <Fact>
    Public Sub ReadsTheReferenceLists()
        Dim b As New BPJSIntegration()
        Assert.Equal("PENYAKIT DALAM", b.GetMaster("int", "poli").Rows(0)("Nama"))
        Assert.Equal("31486", Assert.Single(b.GetMaster("", "dokter").Rows.Cast(Of DataRow))("Kode"))
        Assert.Equal("DKI JAKARTA", b.GetSuplesi("propinsi", "").Rows(0)("NamaPropinsi"))
        Assert.Equal(2, b.GetSuplesi("kabupaten", "31").Rows.Count)
        ' GetSuplesi maps every level onto the province columns, so even a kecamatan name is read
        ' from NamaPropinsi.
        Assert.Equal("KEBAYORAN BARU", b.GetSuplesi("kecamatan", "0133").Rows(0)("NamaPropinsi"))
        Assert.Equal("0102R003", b.CekFaskes("RSUD", "2").Rows(0)("KodeFaskes"))
        Assert.Equal("I10", b.CekDiagnosa("hypertension").Rows(0)("KodeDiagnosa"))
        ' For a code the service does not know, CekDiagnosa gives Nothing, not an empty table.
        Assert.Null(b.CekDiagnosa("Z99"))
    End Sub

    <Fact>
    Public Sub SavesTheGrouperAndTheTransactionMappingOfASep()
        ' The SEP is tied to a record number from NewKey("M"). SaveGrouper succeeds with that
        ' number and answers "0|" once strNoRM is changed to another one.
        Dim b = NewSep(Budi, NewKey("M"))
        Dim no = b.strNoSEP
        ' A successful grouper save has an empty message part after the SEP number.
        Assert.Equal("1|" & no & "|", b.SaveGrouper())
        b.strNoRM = NewKey("M")
        Assert.StartsWith("0|", b.SaveGrouper())
        b.strNoTrans = NewKey("T")
        ' SaveMappingTransaksi returns the SEP number on success and "" for an unknown SEP number.
        Assert.Equal(no, b.SaveMappingTransaksi())
        b.strNoSEP = "0101R0010000V000000"
        Assert.Equal("", b.SaveMappingTransaksi())
        ' No service listens on port 1: with no reply at all the mapping also gives an empty string.
        Dim d = NewWithSetting("BPJS_URL", "http://127.0.0.1:1/")
        d.strNoSEP = no : d.strNoTrans = b.strNoTrans
        Assert.Equal("", d.SaveMappingTransaksi())
    End Sub

End Class
