Imports System.Data.SqlTypes

Public Class ReportsTests
    Inherits DbTest

    <Fact>
    Public Sub LapRL_MaintainsTheMasterAndListsItByType()
        ' NewKey gives a unique type code, so SelectAll_byType sees only this test's master and
        ' the count after Delete can be exactly zero.
        Dim type As String = NewKey("T")
        Dim master As New LapRL With {.Nomor = "1", .kdlaporan = NewKey("L"), .nmlaporan = "Kunjungan", .kdtyperl = type}
        Assert.True(master.Insert())
        master.nmlaporan = "Kunjungan baru"
        Assert.True(master.Update())
        Dim rows As DataTable = master.SelectAll_byType()
        Assert.Equal("Kunjungan baru", rows.Rows(0)("nmlaporan"))
        Assert.True(master.Delete())
        Assert.Equal(0, master.SelectAll_byType().Rows.Count)
    End Sub

    <Fact>
    Public Sub LapRL1_MaintainsAMonthsFigures()
        ' Dropping the first two characters of a fresh key yields a year string no other test
        ' shares, and it keys every row this test writes.
        Dim year As String = NewKey("").Substring(2)
        Dim figures As New LapRL1 With {.pri_bulan = "01", .pri_tahun = year, .pri_Nomor = "1", .pri_kdrptrl = "001", .pri_masuk = 7}
        Assert.True(figures.Insert())
        figures.pri_masuk = 9
        Assert.True(figures.Update())
        Assert.Equal(9, figures.SelectAll().Rows(0)("masuk"))
        ' "RL 001" and kdlaporan "001" are not set here, so these lookups rely on an existing
        ' master row with code "001".
        Assert.Equal("RL 001", figures.SelectAll_RL1().Rows(0)("nmlaporan"))
        Assert.Equal("001", figures.Select_MasterRptRLByKode().Rows(0)("kdlaporan"))
        Assert.True(figures.Delete())
        Assert.Equal(0, figures.SelectAll().Rows.Count)
    End Sub

    <Fact>
    Public Sub LaporanRL_GeneratesSavesProcessesAndPostsAFormThroughTheMastersProcedures()
        Dim master As DataRow = New LapRL With {.kdtyperl = "001"}.SelectAll_byType().Rows(0)
        Dim year As String = NewKey("").Substring(2)
        Dim form As New LaporanRL With {.bulan = "01", .bulan2 = "03", .tahun = year, .kdrptrl = "001", .kdlaporan = CStr(master("kdlaporan"))}
        ' Each call runs the procedure whose name is in SP at that moment, so SP is swapped before
        ' every step, in the order generate, save, process, post.
        form.SP = CStr(master("spgenerate"))
        Assert.True(form.Insert())
        form.SP = CStr(master("nmprocedure"))
        form.masuk = 12
        form.kelas1 = 4
        Assert.True(form.Update())
        form.SP = CStr(master("spproses"))
        Assert.True(form.UpdateProses())
        form.SP = CStr(master("spposting"))
        form.posting = True
        Assert.True(form.UpdateStatusPosting())
        ' The PostgreSQL ->> operator returns text, so masuk and kelas1 come back as "12" and "4",
        ' not numbers.
        Dim saved As DataRow = Query("SELECT nilai->>'masuk' AS masuk, nilai->>'kelas1' AS kelas1, proses, posting FROM rs_laporanrl WHERE tahun = @p0", year).Rows(0)
        Assert.Equal("12", saved("masuk"))
        Assert.Equal("4", saved("kelas1"))
        Assert.True(saved("proses"))
        Assert.True(saved("posting"))
    End Sub

End Class
