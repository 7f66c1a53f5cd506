''' <summary>
''' Runs the tariff-book classes against the database. Each test makes fresh books with Book, fills
''' one as a template, edits the template row with Update, and calls the matching CreateUpdate
''' method to copy it into a second book. The copy is adjusted by a percentage when the flag is True
''' or by a flat amount when it is False, and the new prices are checked. Update writes every column
''' it is given, so unset fields read back as 0. The last test reads prices through Price, whose
''' answer depends on which book's ValidFromDate covers the requested day.
''' </summary>
Public Class TariffsBookTests
    Inherits DbTest

    Private Shared Function Book(ByVal validFrom As Date) As String
        Dim no = NewKey("BK")
        Assert.True(New ServiceTariffBook With {.ServiceTariffBookNo = no, .Subject = "Tarif " & no, .Description = "",
            .ValidFromDate = validFrom, .UserIDInsert = "u", .UserIDUpdate = "u"}.Insert())
        Return no
    End Function

    ''' <summary>
    ''' BasePrice is half and UnitPrice2 a tenth of price; with 1000 that gives 500 and 100, the
    ''' dkomptr1 and komptr2 figures the Price test expects.
    ''' </summary>
    Private Shared Sub Tariff(ByVal bk As String, ByVal item As String, ByVal cls As String, ByVal scheme As String, ByVal price As Decimal)
        Assert.True(New ServiceTariff With {.ServiceTariffBookNo = bk, .ServiceItemID = item, .ClassID = cls, .TariffSchemeID = scheme,
            .BasePrice = price / 2, .UnitPrice = price, .UnitPrice2 = price / 10, .UserIDInsert = "u", .UserIDUpdate = "u"}.Insert())
    End Sub

    <Fact>
    Public Sub ServiceTariffBook_MaintainAndFindByValidFromDay()
        Dim day = #3/15/2031#
        ' The stored time is 14:30, yet the lookup below with the bare day still finds the book,
        ' so SelectByValidFromDate compares by day.
        Dim no = Book(day.AddHours(14.5))
        Dim b As New ServiceTariffBook With {.ServiceTariffBookNo = no, .Subject = "Changed", .Description = "d", .ValidFromDate = day.AddHours(9), .UserIDUpdate = "v"}
        Assert.True(b.Update())
        b.ValidFromDate = day
        Assert.Equal(1, b.SelectByValidFromDate().Select("servicetariffbookno = '" & no & "'").Length)
        b.ValidFromDate = day.AddDays(1)
        Assert.Equal(0, b.SelectByValidFromDate().Select("servicetariffbookno = '" & no & "'").Length)
        ' After reload the time is 09:00 from the Update, and the insert user is still "u", though
        ' b never set UserIDInsert.
        b.SelectOne() : Assert.Equal("Changed", b.Subject) : Assert.Equal(day.AddHours(9), b.ValidFromDate) : Assert.Equal("u", b.UserIDInsert)
        Assert.Equal(1, b.SelectAll().Select("servicetariffbookno = '" & no & "'").Length)
        Assert.True(b.Delete()) : Assert.Equal(0, b.SelectOne().Rows.Count)
    End Sub

    <Fact>
    Public Sub ServiceTariff_MaintainFillFromTemplateAndSaveGrid()
        Dim tmpl = Book(#1/1/2030#), bk = Book(#1/1/2030#), item = NewKey("SV")
        Tariff(tmpl, item, "K1", "UMUM", 1000) : Tariff(tmpl, item, "K2", "UMUM", 800)
        Dim t As New ServiceTariff With {.ServiceTariffBookNo = tmpl, .ServiceItemID = item, .ClassID = "K1", .TariffSchemeID = "UMUM", .UnitPrice = 1200, .UserIDUpdate = "v"}
        Assert.True(t.Update())
        ' UnitPrice is zeroed first so the 1200 can only come from SelectOne; UnitPrice2 reads 0
        ' because Update wrote t's unset value over the inserted 120.
        t.UnitPrice = 0 : t.SelectOne() : Assert.Equal(1200D, t.UnitPrice) : Assert.Equal(0D, t.UnitPrice2) : Assert.Equal("u", t.UserIDInsert)
        ' True scales by percent: 1200 plus 10% is 1320, and only class K1 is copied.
        Assert.True(CBool(t.CreateUpdateServiceTariff(tmpl, bk, "K1", True, 10, "w")))
        t.ServiceTariffBookNo = bk : t.SelectOne() : Assert.Equal(1320D, t.UnitPrice)
        ' False adds a flat amount to the template price, not to the copy: 1200 + 50 = 1250, and
        ' the copy is overwritten rather than duplicated, leaving one row.
        Assert.True(CBool(t.CreateUpdateServiceTariff(tmpl, bk, "K1", False, 50, "w")))
        t.SelectOne() : Assert.Equal(1250D, t.UnitPrice) : Assert.Equal(1, t.SelectByServiceTariffBookNo().Rows.Count)

        Dim grid = t.SelectByServiceTariffBookNo()
        grid.Columns.Add("isNew", GetType(Boolean))
        grid.Rows(0)("UnitPrice") = 1300
        ' isNew marks this row for insert; row 0 keeps DBNull there and is saved as an update,
        ' hence 1300 on K1 while K3 arrives with 500 and user "g".
        grid.Rows.Add(bk, item, "K3", "UMUM", 0, 500, 0, 0, 0) : grid.Rows(1)("isNew") = True
        t.UserIDInsert = "g" : t.UserIDUpdate = "g"
        Assert.True(t.InsertIntoServiceTariff(grid))
        t.SelectOne() : Assert.Equal(1300D, t.UnitPrice)
        t.ClassID = "K3" : t.SelectOne() : Assert.Equal(500D, t.UnitPrice) : Assert.Equal("g", t.UserIDInsert)

        ' A failing row (K3 exists already) undoes the whole batch.
        grid.Rows(0)("UnitPrice") = 9999
        ' Row 1 still carries isNew, so the K3 insert is repeated and fails.
        Assert.Throws(Of Exception)(Function() t.InsertIntoServiceTariff(grid))
        t.ClassID = "K1" : t.SelectOne() : Assert.Equal(1300D, t.UnitPrice)
        Assert.Equal(2, t.SelectAll().Select("servicetariffbookno = '" & bk & "'").Length)
        Assert.True(t.Delete()) : Assert.Equal(0, t.SelectByServiceTariffBookNo().Rows.Count)
    End Sub

    <Fact>
    Public Sub DrugAndLabTariffs_MaintainAndFillFromTemplate()
        Dim tmpl = Book(#1/1/2030#), bk = Book(#1/1/2030#), drug = NewKey("DR"), test = NewKey("LT")
        Assert.True(New DrugTariff With {.ServiceTariffBookNo = tmpl, .DrugItemID = drug, .ClassID = "K1", .TariffSchemeID = "UMUM",
            .StandardUnitPrice = 100, .UnitMargin = 20, .MarginGroupID = "M", .UserIDInsert = "u", .UserIDUpdate = "u"}.Insert())
        Dim d As New DrugTariff With {.ServiceTariffBookNo = tmpl, .DrugItemID = drug, .ClassID = "K1", .TariffSchemeID = "UMUM",
            .StandardUnitPrice = 200, .UnitMargin = 25, .MarginGroupID = "M", .UserIDUpdate = "v"}
        Assert.True(d.Update())
        Assert.True(CBool(d.CreateUpdateDrugTariff(tmpl, bk, "K1", False, 50, "w")))
        ' Zeroing StandardUnitPrice proves the 250 was loaded: template 200 plus a flat 50, with
        ' UnitMargin 25 copied unchanged and the passed user stamped as inserter.
        d.ServiceTariffBookNo = bk : d.StandardUnitPrice = 0 : d.SelectOne()
        Assert.Equal(250D, d.StandardUnitPrice) : Assert.Equal(25D, d.UnitMargin) : Assert.Equal("w", d.UserIDInsert)
        Assert.Equal(1, d.SelectByServiceTariffBookNo().Rows.Count)
        Assert.Equal(1, d.SelectAll().Select("servicetariffbookno = '" & bk & "'").Length)
        Assert.True(d.Delete()) : Assert.Equal(0, d.SelectByServiceTariffBookNo().Rows.Count)

        Assert.True(New ServiceLabTariff With {.ServiceTariffBookNo = tmpl, .ServiceItemLabID = test, .ClassID = "K1", .TariffSchemeID = "UMUM",
            .BasePrice = 50, .UnitPrice = 100, .UserIDInsert = "u", .UserIDUpdate = "u"}.Insert())
        Dim l As New ServiceLabTariff With {.ServiceTariffBookNo = tmpl, .ServiceItemLabID = test, .ClassID = "K1", .TariffSchemeID = "UMUM",
            .BasePrice = 60, .UnitPrice = 120, .UserIDUpdate = "v"}
        Assert.True(l.Update())
        Assert.True(CBool(l.CreateUpdateServiceLabTariff(tmpl, bk, "K1", True, 25, "w")))
        ' With True and 25, both prices grow by a quarter: 60 becomes 75 and 120 becomes 150.
        l.ServiceTariffBookNo = bk : l.SelectOne() : Assert.Equal(75D, l.BasePrice) : Assert.Equal(150D, l.UnitPrice)
        Assert.Equal(1, l.SelectByServiceTariffBookNo().Rows.Count)
        Assert.Equal(1, l.SelectAll().Select("servicetariffbookno = '" & bk & "'").Length)
        Assert.True(l.Delete()) : Assert.Equal(0, l.SelectByServiceTariffBookNo().Rows.Count)
    End Sub

    <Fact>
    Public Sub ServiceCost_MaintainAndFillOneComponentFromTemplate()
        Dim tmpl = Book(#1/1/2030#), bk = Book(#1/1/2030#), item = NewKey("SV")
        Assert.True(New ServiceCost With {.ServiceTariffBookNo = tmpl, .ServiceItemID = item, .ClassID = "K1", .MaterialCost = 10,
            .LaborCost = 20, .OverheadCost = 30, .SubcontractCost = 40, .BurdenCost = 50, .UserIDInsert = "u", .UserIDUpdate = "u"}.Insert())
        Dim c As New ServiceCost With {.ServiceTariffBookNo = tmpl, .ServiceItemID = item, .ClassID = "K1", .LaborCost = 200, .UserIDUpdate = "v"}
        Assert.True(c.Update())
        ' Update writes every cost column, so MaterialCost falls from 10 to 0 because c left it
        ' unset.
        c.SelectOne() : Assert.Equal(200D, c.LaborCost) : Assert.Equal(0D, c.MaterialCost)
        ' The last argument names the one column to fill: LaborCost 200 plus 50% gives 300, while
        ' BurdenCost stays 0.
        Assert.True(CBool(c.CreateUpdateServiceCost(tmpl, bk, "K1", True, 50, "w", "LaborCost")))
        ' The column name must match its case exactly, so "laborcost" throws.
        Assert.Throws(Of Exception)(Function() c.CreateUpdateServiceCost(tmpl, bk, "K1", True, 50, "w", "laborcost"))
        c.ServiceTariffBookNo = bk : c.SelectOne() : Assert.Equal(300D, c.LaborCost) : Assert.Equal(0D, c.BurdenCost)
        Assert.Equal(1, c.SelectByServiceTariffBookNo().Rows.Count)
        Assert.Equal(1, c.SelectAll().Select("servicetariffbookno = '" & bk & "'").Length)
        Assert.True(c.Delete()) : Assert.Equal(0, c.SelectByServiceTariffBookNo().Rows.Count)
    End Sub

    <Fact>
    Public Sub Price_TakesTheBookValidOnTheDay()
        Dim partner = NewKey("P"), scheme = NewKey("SC"), item = NewKey("SV"), drug = NewKey("DR")
        Assert.True(New Instansi With {.Kdinstansi = partner, .Nminstansi = "Asuransi", .Kdjntarif = scheme}.Insert())
        Assert.True(New ItemService With {.kdlayan = item, .nmlayan = "Visite", .discmember = 10}.Insert())
        Dim older = Book(#1/1/2030#), newer = Book(#7/1/2030 8:00:00 AM#)
        Tariff(older, item, "K1", scheme, 1000) : Tariff(older, item, "K3", scheme, 600) : Tariff(newer, item, "K1", scheme, 2000)
        Assert.True(New DrugTariff With {.ServiceTariffBookNo = older, .DrugItemID = drug, .ClassID = "K1", .TariffSchemeID = scheme,
            .StandardUnitPrice = 100, .UnitMargin = 20, .MarginGroupID = "M", .UserIDInsert = "u", .UserIDUpdate = "u"}.Insert())

        ' An hour before midnight ahead of the newer book's start day, only the older book
        ' applies, so K1 costs 1000.
        Dim p = Price.GetServicePrice("R1", item, "RI", "U1", "K1", partner, #6/30/2030 11:00:00 PM#, "K3", "", "M001")
        ' In line with the setup, 500 and 100 are the half and tenth set by Tariff, 400 is 1000
        ' less the 600 of class K3, and the last 100 is the 10 discmember percent of 1000.
        Assert.Equal({500D, 1000D, 100D, 400D, 100D}, {p.dkomptr1, p.komptr1, p.komptr2, p.komptr1sl, p.komptr1bb})
        ' Midnight on the newer book's start day already picks it, though its start time is 8:00,
        ' so validity is judged by day; empty class and member codes leave the last two figures at
        ' 0.
        p = Price.GetServicePrice("R1", item, "RI", "U1", "K1", partner, #7/1/2030#, "", "", "")
        Assert.Equal({2000D, 0D, 0D}, {p.komptr1, p.komptr1sl, p.komptr1bb})
        ' A day before either book is valid, the price comes back 0 rather than raising an error.
        Assert.Equal(0D, Price.GetServicePrice("R1", item, "RI", "U1", "K1", partner, #12/31/2029#, "", "", "").komptr1)

        ' The newer book has no row for this drug, yet the older book's figures come back: 100
        ' standard plus 20 margin gives 120.
        Dim i = Price.GetItemPrice("R1", "RI", drug, "RI", "U1", "K1", partner, #7/2/2030#, "", "", "")
        Assert.Equal({100D, 120D, 0D, 0D}, {i.dkomptr1, i.komptr1, i.komptr1sl, i.komptr2})
    End Sub

End Class
