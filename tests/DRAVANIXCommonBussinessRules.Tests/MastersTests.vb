Public Class MastersTests
    Inherits DbTest

    ''' <summary>The rows of t whose column col holds key.</summary>
    Private Shared Function Matching(ByVal t As DataTable, ByVal col As String, ByVal key As String) As DataRow()
        ' Builds a DataTable.Select filter such as kdruang = 'R012345', with the key quoted as
        ' text; NewKey keys contain no quote marks.
        Return t.Select(String.Format("{0} = '{1}'", col, key))
    End Function

    <Fact>
    Public Sub UserAccounts_MaintainsAccounts()
        Dim id As String = NewKey("U")
        Dim u As New UserAccounts With {.UserID = id, .Password = "secret", .UserName = "Ani", .isEnable = True, .isAdmin = False}
        Assert.True(u.Insert())
        u.UserName = "Ani Lestari"
        u.isAdmin = True
        Assert.True(u.Update())
        u.Password = "changed"
        Assert.True(u.UpdatePassword())
        Dim row As DataRow = Matching(u.SelectAll(), "userid", id).Single()
        Assert.Equal("Ani Lestari", row("username"))
        ' The stored password must equal the plain text "changed" that UpdatePassword was given.
        Assert.Equal("changed", row("password"))
        Assert.True(CBool(row("isadmin")))
        Assert.True(u.Delete())
        Assert.Empty(Matching(u.SelectAll(), "userid", id))
    End Sub

    <Fact>
    Public Sub UserAccounts_ModuleRightsMatrixAndTemplateCopy()
        Dim app As String = NewKey("A"), m1 As String = NewKey("M"), m2 As String = NewKey("M")
        ' @p2 is bound once and used for both rows, so m1 and m2 belong to the same app.
        Query("INSERT INTO modules (moduleid, app, modulename) VALUES (@p0, @p2, 'One'), (@p1, @p2, 'Two')", m1, m2, app)
        Dim tpl As String = NewKey("U"), usr As String = NewKey("U")
        Dim u As New UserAccounts With {.UserID = tpl, .ModuleID = m1, .R_READ = True, .R_EDIT = False, .R_DELETE = False,
                                        .FOU = False, .FOD = False, .FOP = False}
        ' Only m1 gets a rights row for the template user.
        Assert.True(u.InsertUserModules())
        u.R_EDIT = True
        Assert.True(u.UpdateUserModules())

        Assert.Contains(app, u.SelectDistinctAPP().Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("app"))))
        ' The modules of app that tpl has no rights to are exactly m2, while the modules tpl has
        ' rights to show the updated r_edit.
        Assert.Equal(m2, u.mtxUserModules_SelectModulesExMtx(tpl, app).Rows.Cast(Of DataRow)().Single()("moduleid"))
        Assert.True(CBool(u.mtxUserModules_SelectModulesInMtx(tpl, app).Rows.Cast(Of DataRow)().Single()("r_edit")))

        u.TemplateUser = tpl
        u.NewUser = usr
        ' The copy carries tpl's current rights, including r_edit as set by the update above.
        Assert.True(u.ImportTemplateUserModules())
        Dim rights As DataRow = u.Authorization_SelectByUserIDAPP(usr, app).Rows.Cast(Of DataRow)().Single()
        Assert.Equal(m1, rights("moduleid"))
        Assert.True(CBool(rights("r_read")) AndAlso CBool(rights("r_edit")) AndAlso Not CBool(rights("r_delete")))

        ' With UserID still tpl, only the template's rights are removed; usr's copy survives,
        ' shown by the counts of 0 and 1.
        Assert.True(u.DeleteMtxUserModules())
        Assert.Equal(0, u.Authorization_SelectByUserIDAPP(tpl, app).Rows.Count)
        Assert.Equal(1, u.Authorization_SelectByUserIDAPP(usr, app).Rows.Count)
    End Sub

    <Fact>
    Public Sub Medis_LooksUpAFieldAndPhysiciansOfASpecialty()
        Dim smf As String = NewKey("S"), d1 As String = NewKey("D"), d2 As String = NewKey("D")
        Query("INSERT INTO medis (kode, nama, dokkdsmf) VALUES (@p0, 'dr. Budi', @p2), (@p1, 'dr. Citra', @p2)", d1, d2, smf)
        Dim m As New Medis()
        Assert.Equal("dr. Budi", m.Get_DynamicMedis(d1, "Nama").Rows(0)(0))
        Dim list As DataTable = m.GetPhysicianBySpecialty(smf)
        ' The codes are sorted before comparing because the result order is not pinned; both
        ' physicians share the specialty smf.
        Assert.Equal({d1, d2}, list.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("kode"))).OrderBy(Function(k) k).ToArray())
    End Sub

    <Fact>
    Public Sub Morfologi_MaintainsCodesAndLooksUpAField()
        Dim kd As String = NewKey("F")
        Dim m As New Morfologi With {.KdDiagnosa = "C50", .KdMorf = kd, .NmMorf = "Adenoma"}
        Assert.True(m.Insert())
        m.NmMorf = "Carcinoma"
        Assert.True(m.Update())
        Assert.Equal("Carcinoma", m.Get_DynamicMorfologi(kd, "nmmorf").Rows(0)(0))
        Assert.Equal("C50", Matching(m.SelectAll(), "kdmorf", kd).Single()("kddiagnosa"))
        Assert.True(m.Delete())
        Assert.Empty(Matching(m.SelectAll(), "kdmorf", kd))
    End Sub

    <Fact>
    Public Sub Poliklinik_MaintainsClinicsAndTheDoctorMatrix()
        Dim p1 As String = NewKey("P"), p2 As String = NewKey("P"), doc As String = NewKey("D")
        Dim p As New Poliklinik_RS With {.Kdpoli = p1, .Nmpoli = "Anak", .Aktif = True, .Adm = False}
        Assert.True(p.Insert())
        p.Nmpoli = "Poli Anak"
        Assert.True(p.Update())
        ' The second clinic gets only a code and a name.
        Assert.True(New Poliklinik_RS With {.Kdpoli = p2, .Nmpoli = "Gigi"}.Insert())
        ' Poliklinik, not Poliklinik_RS, reads the renamed clinic, so both classes see the same
        ' row.
        Assert.Equal("Poli Anak", New Poliklinik().Get_DynamicPoli(p1, "nmpoli").Rows(0)(0))
        Assert.True(CBool(Matching(p.SelectAll(), "kdpoli", p1).Single()("aktif")))

        Query("INSERT INTO rj_matrikspoliklinik (kddokter, kdpoli) VALUES (@p0, @p1)", doc, p1)
        p.KdDokter = doc
        Assert.Equal(p1, p.SelectByKdDokter().Rows.Cast(Of DataRow)().Single()("kdpoli"))
        ' This lists the clinics not linked to p.KdDokter: p2 appears and p1, linked above, does
        ' not.
        Dim notLinked As DataTable = p.SelectByNotMatriksKdPoli()
        Assert.Single(Matching(notLinked, "kdpoli", p2))
        Assert.Empty(Matching(notLinked, "kdpoli", p1))
        Assert.True(p.Delete())
        Assert.Empty(Matching(p.SelectAll(), "kdpoli", p1))
    End Sub

    <Fact>
    Public Sub Ruang_MaintainsRoomsAndDatedCapacity()
        Dim kd As String = NewKey("R"), since As New Date(2024, 1, 1)
        Dim r As New ruang With {.KdRuang = kd, .NmRuang = "Melati", .Indikator = False, .Aktif = True, .MarkUp = 12.5D}
        Assert.True(r.Insert())
        r.NmRuang = "Melati 2"
        Assert.True(r.Update())
        Dim row As DataRow = Matching(r.SelectAll(), "kdruang", kd).Single()
        Assert.Equal("Melati 2", row("nmruang"))
        ' A MarkUp of 12.5 must come back exactly as a decimal.
        Assert.Equal(12.5D, CDec(row("markup")))

        r.TglBerlaku = since
        r.Kapasitas = 20
        ' The capacity row is keyed by room and TglBerlaku; Update_Kapasitas changes that same
        ' row, and a single row with 24 is expected.
        Assert.True(r.Insert_Kapasitas())
        r.Kapasitas = 24
        Assert.True(r.Update_Kapasitas())
        Assert.Equal(24, CInt(Matching(r.SelectAll_Kapasitas(), "kdruang", kd).Single()("kapasitas")))
        Assert.True(r.Delete_Kapasitas())
        Assert.Empty(Matching(r.SelectAll_Kapasitas(), "kdruang", kd))
        Assert.True(r.Delete())
        Assert.Empty(Matching(r.SelectAll(), "kdruang", kd))
    End Sub

    <Fact>
    Public Sub Ruang_And_RuangGroup_ListByGroupUserGroupAndPatients()
        Dim grp As String = NewKey("G"), ug As String = NewKey("UG"), r1 As String = NewKey("R"), r2 As String = NewKey("R")
        Dim g As New RuangGroup With {.KdGroupRuang = grp, .NmGroupRuang = "Bangsal", .UsrInsert = "tester"}
        Assert.True(g.Insert())
        g.NmGroupRuang = "Bangsal Anak"
        g.UsrUpdate = "tester"
        Assert.True(g.Update())
        Assert.Equal("Bangsal Anak", Matching(g.SelectAll(), "kdgroupruang", grp).Single()("nmgroupruang"))

        For Each kd As String In {r1, r2}
            ' Only the RuangGroup object is assigned, yet SelectByGroupRuang later finds both
            ' rooms by the group code, so Insert takes the code from that object.
            Dim r As New ruang With {.KdRuang = kd, .NmRuang = kd, .Aktif = True, .RuangGroup = g}
            Assert.True(r.Insert())
        Next
        Query("INSERT INTO usergroupruang (usergroupid, kdruang) VALUES (@p0, @p1)", ug, r1)
        For Each k In {False, True}
            ' Two registrations go into r2, one with Keluar False and one with Keluar True;
            ' jmlpasien is expected to be 1, so only the first is counted.
            Assert.True(New RegistrasiRi() With {.Noreg = NewKey("RI"), .Kdruang = r2, .Keluar = k}.Insert())
        Next

        Dim q As New ruang With {.KdGroupRuang = grp}
        Assert.Equal(2, q.SelectByGroupRuang().Rows.Count)
        Assert.Equal(r1, q.SelectByUserGroupByGroupRuang(ug).Rows.Cast(Of DataRow)().Single()("kdruang"))
        Assert.Equal(r1, q.SelectRuangByUserGroupID(ug).Rows.Cast(Of DataRow)().Single()("kdruang"))
        Assert.Equal(grp, g.SelectGroupRuangByUserGroupID(ug).Rows.Cast(Of DataRow)().Single()("kdgroupruang"))
        Dim withPatient As DataTable = q.SelectRuangWithPatient()
        Assert.Equal(1, CInt(Matching(withPatient, "kdruang", r2).Single()("jmlpasien")))
        ' r1 has no patients and is absent from the list rather than listed with zero.
        Assert.Empty(Matching(withPatient, "kdruang", r1))

        Assert.True(g.Delete())
        Assert.Empty(Matching(g.SelectAll(), "kdgroupruang", grp))
    End Sub

    <Fact>
    Public Sub Kelas_MaintainsAndListsClasses()
        Dim kd As String = NewKey("K")
        Dim k As New Kelas With {.KdKelas = kd, .NmKelas = "Kelas I", .Aktif = True, .MarkUp = 10, .MarkUplg = 5, .KdKelasRM = "1"}
        Assert.True(k.Insert())
        ' xUnit's Assert.Throws requires exactly System.Exception, not a subclass, for the
        ' duplicate KdKelas insert.
        Assert.Throws(Of Exception)(Sub() k.Insert())
        k.NmKelas = "VIP"
        k.MarkUp = 25
        Assert.True(k.Update())
        Dim row As DataRow = Matching(k.SelectAll(), "kdkelas", kd).Single()
        Assert.Equal("VIP", row("nmkelas"))
        Assert.Equal(25, CInt(row("markup")))
        Assert.True(k.Delete())
        Assert.Empty(Matching(k.SelectAll(), "kdkelas", kd))
    End Sub

    <Fact>
    Public Sub Pnjmedis_MaintainsUnitsAndListsActiveOnes()
        Dim lab As String = NewKey("L"), rad As String = NewKey("L")
        Dim p As New pnjmedis With {.KdpMedis = lab, .NmpMedis = "Lab", .Inisial = "LB", .Aktif = True}
        Assert.True(p.Insert())
        Assert.True(New pnjmedis With {.KdpMedis = rad, .NmpMedis = "Radiologi", .Aktif = False}.Insert())
        p.NmpMedis = "Laboratorium"
        p.LockLokasiFm = True
        Assert.True(p.Update())
        Assert.Equal("Laboratorium", Matching(p.SelectAll(), "kdpmedis", lab).Single()("nmpmedis"))
        Dim active As DataTable = p.SelectByAktif()
        Assert.Single(Matching(active, "kdpmedis", lab))
        ' rad was inserted with Aktif False, so SelectByAktif leaves it out.
        Assert.Empty(Matching(active, "kdpmedis", rad))
        Assert.True(p.Delete())
        Assert.Empty(Matching(p.SelectAll(), "kdpmedis", lab))
    End Sub

    <Fact>
    Public Sub Instansi_MaintainsInstitutionsAndFindsTheValidContract()
        Dim kd As String = NewKey("I")
        Dim i As New Instansi With {.Kdinstansi = kd, .Nminstansi = "PT Sehat", .Aktif = True, .Persenadm = 2.5,
                                    .Amountadm = 15000D, .Tglmulai = New Date(2024, 1, 1), .IsMarkUpInstRI = True, .MarkupInstRI = 10}
        Assert.True(i.Insert())
        i.Nminstansi = "PT Sehat Sentosa"
        i.MarkupInstRI = 12.5
        Assert.True(i.Update())
        Dim row As DataRow = Matching(i.SelectAll(), "kdinstansi", kd).Single()
        Assert.Equal("PT Sehat Sentosa", row("nminstansi"))
        Assert.Equal(15000D, CDec(row("amountadm")))
        Assert.Equal(12.5, CDbl(row("markupinstri")))

        ' K1 covers 2023 without a coverage limit, and K2 covers 2024 with one.
        Query("INSERT INTO kontrakrekanan (kdinstansi, nokontrak, startdate, enddate, contractsummary, iscontrolcoveragelimit) " &
              "VALUES (@p0, 'K1', '2023-01-01', '2023-12-31', 'old', false), (@p0, 'K2', '2024-01-01', '2024-12-31', 'new', true)", kd)
        ' A time of 14:00 on the last day of K2 still matches, and the lookup sets
        ' isControlCoverageLimit from the matched contract: True for K2, False for K1, and no row
        ' after both have ended.
        Assert.Single(i.SelectValidKontrakRekanan(New Date(2024, 6, 30, 14, 0, 0)).Rows)
        Assert.True(i.isControlCoverageLimit)
        Assert.Equal("old", i.SelectValidKontrakRekanan(New Date(2023, 3, 1)).Rows(0)("contractsummary"))
        Assert.False(i.isControlCoverageLimit)
        Assert.Empty(i.SelectValidKontrakRekanan(New Date(2025, 1, 1)).Rows)

        Assert.True(i.Delete())
        Assert.Empty(Matching(i.SelectAll(), "kdinstansi", kd))
    End Sub

    <Fact>
    Public Sub PhysicianSchedule_ListsAllActiveByPhysicianAndBySpecialty()
        Dim smf As String = NewKey("S"), d1 As String = NewKey("D"), d2 As String = NewKey("D")
        ' d2 is given a different specialty, so it falls outside smf.
        Query("INSERT INTO medis (kode, nama, dokkdsmf) VALUES (@p0, 'dr. Dewi', @p2), (@p1, 'dr. Eko', 'OTHER')", d1, d2, smf)
        Query("INSERT INTO physicianschedule (physicianid, dayofweek, starttime, endtime, isactive) VALUES " &
              "(@p0, 1, '08:00', '12:00', true), (@p0, 3, '08:00', '12:00', false), (@p1, 2, '13:00', '16:00', true)", d1, d2)
        Dim s As New PhysicianSchedule()
        Assert.Equal(2, Matching(s.SelectAll(), "physicianid", d1).Length)
        Assert.Single(Matching(s.SelectAllActive(), "physicianid", d1))
        Assert.Equal("dr. Eko", s.SelectByPhysicianID(d2).Rows.Cast(Of DataRow)().Single()("physicianname"))
        ' Both of d1's schedules, including the inactive one, are returned for smf, while d2 is
        ' excluded by its specialty.
        Assert.Equal(2, s.SelectByPhysicianIDBySpecialty(smf).Rows.Count)
    End Sub

End Class
