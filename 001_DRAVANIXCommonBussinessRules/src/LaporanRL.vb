Imports System
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

''' <summary>
''' Data holder for the figures of one monthly report, plus the calls that run a stored procedure on
''' the base class's _mainConnection. Every method runs the procedure named in SP. Fields left unset
''' are SqlTypes Null, and the setters that check for Null stop a field from being set back to Null.
''' Each report form, chosen by kdrptrl, has its own group of properties that Update sends.
''' </summary>
Public Class LaporanRL
    Inherits BRInteractionBase

#Region "Constructor"
    ''' <summary>
    ''' Adds no setup of its own. Every SqlTypes field starts as Null, so before calling a method
    ''' the caller sets SP and the period properties. Before calling Update, the caller also sets
    ''' kdrptrl, kdlaporan and the figures of that form. Nothing in this class fills them in.
    ''' </summary>
    Public Sub New()
        ' Runs BRInteractionBase's own setup, which is where _mainConnection comes from. This
        ' class never creates or replaces that connection. It only opens and closes it inside each
        ' method.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB runs the parameterless base constructor first, so this assignment happens after whatever
    ''' that constructor sets up.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ' Assigns through the inherited ConnectionString property, not a field of this class.
        ' Whatever link that property has to _mainConnection is handled in BRInteractionBase.
        ConnectionString = strConnectionString
    End Sub
#End Region


#Region "Private Variabel"
    ''' <summary>
    ''' Each of these SqlTypes structures defaults to Null, so any field no caller sets is sent as
    ''' NULL by the methods above.
    ''' </summary>
    Private strkdsub As SqlString
    ''' <summary>
    ''' Holds a stored procedure name. All four methods read it with .Value, so it is the one field
    ''' that must be non-Null before any call. No setter check guards it, because the SP setter
    ''' accepts Null.
    ''' </summary>
    Private strSP As SqlString
    Private strDT As SqlString

    Private strbulan As SqlString
    Private strbulan2 As SqlString
    Private strtahun As SqlString
    Private strNomor As SqlString
    Private strkdrptrl As SqlString
    Private strkdlaporan As SqlString
    ''' <summary>
    ''' Read only by UpdateStatusPosting. Because it is a SqlBoolean, it goes out as a bit
    ''' parameter, and Null goes out as NULL.
    ''' </summary>
    Private _posting As SqlBoolean


    Private strAwalTri As SqlInt32
    Private strmasuk As SqlInt32
    Private strkeluarhdp As SqlInt32
    Private strkeluarmatiK48 As SqlInt32
    Private strkeluarmatiL48 As SqlInt32
    Private strJmlMati As SqlInt32
    Private strJmlLamaDirawat As SqlInt32
    Private strAkhirTri As SqlInt32
    Private strJmlHariPerawatan As SqlInt32
    ''' <summary>
    ''' kelasutama through nonkelas are the last five of the 13 figures that Update sends for form
    ''' "001".
    ''' </summary>
    Private strkelasutama As SqlInt32
    Private strkelas1 As SqlInt32
    Private strkelas2 As SqlInt32
    Private strkelas3 As SqlInt32
    Private strnonkelas As SqlInt32
    ''' <summary>
    ''' One field serves forms "002", "006", "008", "009A" to "009D", "010", "013", "016" and "018".
    ''' An instance therefore carries a single value for whichever of those forms kdrptrl names at
    ''' call time.
    ''' </summary>
    Private strValue As SqlInt32
    Private strbaru As SqlInt32
    Private strulang As SqlInt32
    Private strberatbayiL As SqlInt32
    Private strberatbayiK As SqlInt32
    Private strRujukanJml As SqlInt32
    Private strRujukanMati As SqlInt32
    Private strNonRujukanJml As SqlInt32
    Private strNonRujukanMati As SqlInt32
    Private strDirujukkeatas As SqlInt32
    Private strtotal As SqlInt32
    Private strkhususkb As SqlInt32
    Private strkhususud As SqlInt32
    Private strbesarkb As SqlInt32
    Private strbesarud As SqlInt32
    Private strsedangkb As SqlInt32
    Private strsedangud As SqlInt32
    Private strkecilkb As SqlInt32
    Private strkecilud As SqlInt32
    Private strpoliklinik As SqlInt32
    Private strrujukan As SqlInt32
    Private strnonrujukan As SqlInt32
    Private strrawat As SqlInt32
    Private strrujuk As SqlInt32
    Private strpulang As SqlInt32
    Private strmatisblmrawat As SqlInt32
    Private strsederhana As SqlInt32
    Private strsedang As SqlInt32
    Private strcanggih As SqlInt32
    Private strptotal As SqlInt32
    Private strSkrining As SqlInt32
    Private strKonfirmasi As SqlInt32
    Private strjmlobat As SqlInt32
    Private strstokObat As SqlInt32
    Private strStokFormularium As SqlInt32
    Private strrj As SqlInt32
    Private strugd As SqlInt32
    Private strri As SqlInt32
    Private strtotalr As SqlInt32
    Private strtotalp As SqlInt32
    Private strtotallayanr As SqlInt32
    Private strtotallayanp As SqlInt32
    Private strrujukanri As SqlInt32
    Private strrujukanrj As SqlInt32
    Private strkunjunganulang As SqlInt32
    Private strjmlkeluhan As SqlInt32
    Private strrujukanatas As SqlInt32
    Private strpemasangan As SqlString
    Private strpemutaran As SqlInt32
    Private strceramah As SqlInt32
    Private strdemonstrasi As SqlInt32
    Private strpameran As SqlInt32
    Private strPelatihan As SqlInt32
    Private strlain As SqlInt32
    Private strAsalNegara As SqlString
    Private strStatusPegawai As SqlString
    Private strLamaDomisili As SqlInt32
    Private strJenisPelayanan As SqlString
    Private strJumlah As SqlInt32
    Private strdokterrs As SqlInt32
    Private strTenagaKesLainRS As SqlInt32
    Private strnonkesrs As SqlInt32
    Private strdokterinstan As SqlInt32
    Private strTenagaKesLainInstan As SqlInt32
    Private strnonkesinstansi As SqlInt32
    Private strBaik As SqlInt32
    Private strBuruk As SqlInt32
    Private strTurunObatP As SqlInt32
    Private strTurunObatN As SqlInt32
    Private strtetap As SqlInt32
    Private strPerbaikanAnatromik As SqlInt32
    Private strPerbaikanVisus As SqlInt32
    Private strPebaikanP As SqlInt32
    Private strPerbaikanN As SqlInt32
    Private strkuratif As SqlInt32
    Private strRehabilitatif As SqlInt32
    Private strAftercare As SqlInt32
    Private strSiklusPengobatan As SqlInt32
    Private strkehamilan As SqlDecimal
    Private strTHB As SqlDecimal
    Private strkeluarri As SqlInt32
    Private strlamarawatri As SqlInt32
    Private strjmlrj As SqlInt32
    Private strjmllab As SqlInt32
    Private strjmlradiologi As SqlInt32
    Private strseharusnya As SqlMoney
    Private strditerima As SqlMoney
    Private strRSTKali As SqlInt32
    Private strRSTRS As SqlInt32
    Private strPuskesTKali As SqlInt32
    Private strPuskesTPuskes As SqlInt32
    Private strDrAhli As SqlInt32
    Private strDrAhliAsing As SqlInt32
    Private strTPasien As SqlInt32
    Private strRujukBawahPuskes As SqlInt32
    Private strRujukBawahFasilLain As SqlInt32
    Private strRujukBawahRsLain As SqlInt32
    Private strKembaliKePuskes As SqlInt32
    Private strKembaliKeFasilLain As SqlInt32
    Private strKembaliKeRS As SqlInt32
    Private strRujukAtasPasien As SqlInt32
    Private strRujukAtasSendiri As SqlInt32
    Private strRujukAtasKembali As SqlInt32


#End Region

#Region "Public Function"

    ''' <summary>
    ''' Runs the procedure named in SP with the report period and the form code, so that the report
    ''' rows for that form and period can be produced. Exceptions from the call are published and
    ''' not rethrown.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        ' Each call builds a fresh command and disposes it at the end. Only _mainConnection is
        ' shared between calls, and it must be closed when any method starts, because
        ' SqlConnection.Open throws on a connection that is already open. Calls on one instance
        ' therefore must not overlap.
        Dim objCmd As SqlCommand = New SqlCommand
        ' SP is read before the Try. If SP was never set, SqlString.Value throws
        ' SqlNullValueException straight to the caller, and nothing is published.
        objCmd.CommandText = strSP.Value
        ' With StoredProcedure, SqlClient passes each parameter by name. The order of the Add
        ' calls does not matter, but every name must be declared by the procedure named in SP. A
        ' name the procedure does not declare makes the server reject the call, and the exception
        ' lands in the Catch.
        objCmd.CommandType = CommandType.StoredProcedure
        ' The command does not own this connection. Disposing the command at the end leaves the
        ' connection in place for the next call.
        objCmd.Connection = _mainConnection
        Try
            ' A field that was never set is still SqlString.Null, and it goes to the procedure as
            ' a NULL parameter value. No error is raised on this side.
            objCmd.Parameters.Add(New SqlParameter("@bulan", strbulan))
            objCmd.Parameters.Add(New SqlParameter("@bulan2", strbulan2))
            objCmd.Parameters.Add(New SqlParameter("@tahun", strtahun))
            ' Insert sends the form code but not kdlaporan. Whatever procedure SP names for Insert
            ' works only from these four values.
            objCmd.Parameters.Add(New SqlParameter("@kdrptrl", strkdrptrl))
            ' The parameters are all added before Open. A failure while building them never leaves
            ' a connection open.
            _mainConnection.Open()
            ' The row count that ExecuteNonQuery returns is discarded. A call that affects no rows
            ' looks the same to the caller as one that affects many.
            objCmd.ExecuteNonQuery()
        Catch ex As Exception
            ' The exception is handed to ExceptionManager and then dropped, so execution continues
            ' to the Close below instead of leaving the method.
            ExceptionManager.Publish(ex)
        End Try
        ' This sits after the Try, not in a Finally. It still runs on the failure path because the
        ' Catch takes every Exception and does not rethrow.
        _mainConnection.Close()
        objCmd.Dispose()
        ' True comes back on the failure path too, so a caller cannot tell from Insert's result
        ' whether the procedure ran. Update is the one method here whose result turns False when
        ' the call fails.
        Return True
    End Function


    Public Function UpdateProses() As Boolean
        Dim objCmd As SqlCommand = New SqlCommand
        objCmd.CommandText = strSP.Value
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Connection = _mainConnection
        Try
            objCmd.Parameters.Add(New SqlParameter("@bulan", strbulan))
            objCmd.Parameters.Add(New SqlParameter("@bulan2", strbulan2))
            objCmd.Parameters.Add(New SqlParameter("@tahun", strtahun))
            objCmd.Parameters.Add(New SqlParameter("@kdrptrl", strkdrptrl))
            ' This line is the only difference from Insert. If kdlaporan was never set, it goes
            ' out as NULL and does not fail here.
            objCmd.Parameters.Add(New SqlParameter("@kdlaporan", strkdlaporan))
            _mainConnection.Open()
            objCmd.ExecuteNonQuery()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        End Try
        ' Reached after a caught failure as well, since the Catch above does not rethrow. The
        ' connection is therefore closed again before the method returns.
        _mainConnection.Close()
        objCmd.Dispose()
        ' A constant result. A failure shows only through what ExceptionManager receives, not
        ' through this value.
        Return True
    End Function


    ''' <summary>
    ''' Sends the period, kdlaporan and, chosen by kdrptrl, one form's group of figures, then runs
    ''' SP. The result is False whenever building parameters, opening or executing throws, and True
    ''' only after ExecuteNonQuery returns. A Null SP still throws out of the method before the Try,
    ''' as in Insert.
    ''' </summary>
    Public Overrides Function Update() As Boolean

        Dim objCmd As SqlCommand = New SqlCommand
        ' SP is read outside the Try. This is the one failure in Update that reaches the caller as
        ' an exception instead of a False result.
        objCmd.CommandText = strSP.Value
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Connection = _mainConnection
        Try

            objCmd.Parameters.Add(New SqlParameter("@bulan", strbulan))
            objCmd.Parameters.Add(New SqlParameter("@bulan2", strbulan2))
            objCmd.Parameters.Add(New SqlParameter("@tahun", strtahun))
            ' Update sends @kdlaporan but never @kdrptrl. The form code only steers the branch
            ' below and does not itself reach the procedure.
            objCmd.Parameters.Add(New SqlParameter("@kdlaporan", strkdlaporan))

            ' kdrptrl is read inside the Try, so a Null kdrptrl raises a SqlNullValueException
            ' that is caught and published. A code that matches no branch still runs the
            ' procedure, with only the four period and report parameters. Worked example: "001"
            ' adds 13 parameters, so the call carries 17; "024" adds 16, so it carries 20.
            If (strkdrptrl.Value = "001") Then
                ' Form "001". Each of these setters rejects Null, but a figure that was never
                ' assigned is still Null and goes out as NULL. A caller that fills only part of
                ' the form sends NULLs for the rest, and no error is raised on this side.
                objCmd.Parameters.Add(New SqlParameter("@AwalTri", strAwalTri))
                objCmd.Parameters.Add(New SqlParameter("@masuk", strmasuk))
                objCmd.Parameters.Add(New SqlParameter("@keluarhdp", strkeluarhdp))
                objCmd.Parameters.Add(New SqlParameter("@keluarmatiK48", strkeluarmatiK48))
                objCmd.Parameters.Add(New SqlParameter("@keluarmatiL48", strkeluarmatiL48))
                objCmd.Parameters.Add(New SqlParameter("@JmlLamaDirawat", strJmlLamaDirawat))
                objCmd.Parameters.Add(New SqlParameter("@AkhirTri", strAkhirTri))
                objCmd.Parameters.Add(New SqlParameter("@JmlHariPerawatan", strJmlHariPerawatan))
                objCmd.Parameters.Add(New SqlParameter("@kelasutama", strkelasutama))
                objCmd.Parameters.Add(New SqlParameter("@kelas1", strkelas1))
                objCmd.Parameters.Add(New SqlParameter("@kelas2", strkelas2))
                objCmd.Parameters.Add(New SqlParameter("@kelas3", strkelas3))
                objCmd.Parameters.Add(New SqlParameter("@nonkelas", strnonkelas))

            ElseIf (strkdrptrl.Value = "002" Or strkdrptrl.Value = "006" Or strkdrptrl.Value = "008") Then
                ' Forms "002", "006" and "008" send only @value. This branch and the next three
                ' add the same single parameter, so each of these forms reaches the procedure with
                ' five parameters: bulan, bulan2, tahun, kdlaporan and value.
                objCmd.Parameters.Add(New SqlParameter("@value", strValue))

            ElseIf (strkdrptrl.Value = "009A" Or strkdrptrl.Value = "009B" _
            Or strkdrptrl.Value = "009C" Or strkdrptrl.Value = "009D") Then
                ' The codes must match the text exactly. A code outside the list, such as "009E",
                ' falls through every branch, and the procedure then gets only the four common
                ' parameters.
                objCmd.Parameters.Add(New SqlParameter("@value", strValue))

            ElseIf (strkdrptrl.Value = "010" Or strkdrptrl.Value = "013") Then
                ' Or here is VB's non-short-circuit operator, so both comparisons run every time.
                ' At this point kdrptrl is known to be non-Null, and each comparison just reads
                ' the same string, so no side effect or extra exception comes from it.
                objCmd.Parameters.Add(New SqlParameter("@value", strValue))

            ElseIf (strkdrptrl.Value = "016" Or strkdrptrl.Value = "018") Then
                ' Spelled @Value here and @value in the three branches above. The same field goes
                ' out under either spelling.
                objCmd.Parameters.Add(New SqlParameter("@Value", strValue))

            ElseIf (strkdrptrl.Value = "003") Then
                ' Form "003" sends six parameters in all: the four common ones plus @baru and
                ' @ulang.
                objCmd.Parameters.Add(New SqlParameter("@baru", strbaru))
                objCmd.Parameters.Add(New SqlParameter("@ulang", strulang))

            ElseIf (strkdrptrl.Value = "004") Then
                ' Form "004" adds seven counts, for 11 parameters in total. The counts are sent as
                ' given, and nothing checks how they relate to one another.
                objCmd.Parameters.Add(New SqlParameter("@beratbayiL", strberatbayiL))
                objCmd.Parameters.Add(New SqlParameter("@beratbayiK", strberatbayiK))
                objCmd.Parameters.Add(New SqlParameter("@RujukanJml", strRujukanJml))
                objCmd.Parameters.Add(New SqlParameter("@RujukanMati", strRujukanMati))
                objCmd.Parameters.Add(New SqlParameter("@NonRujukanJml", strNonRujukanJml))
                objCmd.Parameters.Add(New SqlParameter("@NonRujukanMati", strNonRujukanMati))
                objCmd.Parameters.Add(New SqlParameter("@Dirujukkeatas", strDirujukkeatas))

            ElseIf (strkdrptrl.Value = "005") Then
                ' Form "005" adds nine figures, so 13 parameters reach the procedure.
                objCmd.Parameters.Add(New SqlParameter("@khususkb", strkhususkb))
                objCmd.Parameters.Add(New SqlParameter("@khususud", strkhususud))
                objCmd.Parameters.Add(New SqlParameter("@besarkb", strbesarkb))
                objCmd.Parameters.Add(New SqlParameter("@besarud", strbesarud))
                objCmd.Parameters.Add(New SqlParameter("@sedangkb", strsedangkb))
                objCmd.Parameters.Add(New SqlParameter("@sedangud", strsedangud))
                objCmd.Parameters.Add(New SqlParameter("@kecilkb", strkecilkb))
                objCmd.Parameters.Add(New SqlParameter("@kecilud", strkecilud))
                objCmd.Parameters.Add(New SqlParameter("@poliklinik", strpoliklinik))

            ElseIf (strkdrptrl.Value = "007") Then
                ' Form "007" adds six counts, for 10 parameters in total.
                objCmd.Parameters.Add(New SqlParameter("@rujukan", strrujukan))
                objCmd.Parameters.Add(New SqlParameter("@nonrujukan", strnonrujukan))
                objCmd.Parameters.Add(New SqlParameter("@rawat", strrawat))
                objCmd.Parameters.Add(New SqlParameter("@rujuk", strrujuk))
                objCmd.Parameters.Add(New SqlParameter("@pulang", strpulang))
                objCmd.Parameters.Add(New SqlParameter("@matisblmrawat", strmatisblmrawat))

            ElseIf (strkdrptrl.Value = "011A" Or strkdrptrl.Value = "011B" _
            Or strkdrptrl.Value = "011C") Then
                ' Forms "011A" to "011C" share this branch. Five figures plus the common four make
                ' 9 parameters.
                objCmd.Parameters.Add(New SqlParameter("@sederhana", strsederhana))
                objCmd.Parameters.Add(New SqlParameter("@sedang", strsedang))
                objCmd.Parameters.Add(New SqlParameter("@canggih", strcanggih))
                objCmd.Parameters.Add(New SqlParameter("@Skrining", strSkrining))
                objCmd.Parameters.Add(New SqlParameter("@Konfirmasi", strKonfirmasi))


            ElseIf (strkdrptrl.Value = "012A" Or strkdrptrl.Value = "012B") Then
                ' Forms "012A" and "012B" share this branch: seven figures, 11 parameters in all.
                ' The property stokObat goes out as @StokObat; only the letter case differs.
                objCmd.Parameters.Add(New SqlParameter("@StokObat", strstokObat))
                objCmd.Parameters.Add(New SqlParameter("@StokFormularium", strStokFormularium))
                objCmd.Parameters.Add(New SqlParameter("@rj", strrj))
                objCmd.Parameters.Add(New SqlParameter("@ugd", strugd))
                objCmd.Parameters.Add(New SqlParameter("@ri", strri))
                objCmd.Parameters.Add(New SqlParameter("@totallayanr", strtotallayanr))
                objCmd.Parameters.Add(New SqlParameter("@jmlobat", strjmlobat))


            ElseIf (strkdrptrl.Value = "014") Then
                ' strnonrujukan is also sent by form "007", so forms "007" and "014" share the
                ' nonrujukan property.
                objCmd.Parameters.Add(New SqlParameter("@nonrujukan", strnonrujukan))
                ' Form "014" sends six figures, so 10 parameters reach the procedure together with
                ' the common four.
                objCmd.Parameters.Add(New SqlParameter("@rujukanri", strrujukanri))
                objCmd.Parameters.Add(New SqlParameter("@rujukanrj", strrujukanrj))
                objCmd.Parameters.Add(New SqlParameter("@kunjunganulang", strkunjunganulang))
                objCmd.Parameters.Add(New SqlParameter("@jmlkeluhan", strjmlkeluhan))
                ' The rujukanatas property goes out as @rujukatas. The property name and the
                ' parameter name differ.
                objCmd.Parameters.Add(New SqlParameter("@rujukatas", strrujukanatas))

            ElseIf (strkdrptrl.Value = "015") Then
                ' Form "015" adds seven values, for 11 parameters in all. The Pelatihan property
                ' goes out as lowercase @pelatihan.
                objCmd.Parameters.Add(New SqlParameter("@pemasangan", strpemasangan))
                objCmd.Parameters.Add(New SqlParameter("@pemutaran", strpemutaran))
                objCmd.Parameters.Add(New SqlParameter("@ceramah", strceramah))
                objCmd.Parameters.Add(New SqlParameter("@demonstrasi", strdemonstrasi))
                objCmd.Parameters.Add(New SqlParameter("@pameran", strpameran))
                objCmd.Parameters.Add(New SqlParameter("@pelatihan", strPelatihan))
                objCmd.Parameters.Add(New SqlParameter("@lain", strlain))

            ElseIf (strkdrptrl.Value = "017") Then
                ' Form "017" adds five values, for 9 parameters. Three are text and two are
                ' integers, so the procedure receives mixed types.
                objCmd.Parameters.Add(New SqlParameter("@AsalNegara", strAsalNegara))
                objCmd.Parameters.Add(New SqlParameter("@StatusPegawai", strStatusPegawai))
                objCmd.Parameters.Add(New SqlParameter("@LamaDomisili", strLamaDomisili))
                objCmd.Parameters.Add(New SqlParameter("@JenisPelayanan", strJenisPelayanan))
                objCmd.Parameters.Add(New SqlParameter("@Jumlah", strJumlah))


            ElseIf (strkdrptrl.Value = "019") Then
                ' Form "019" adds six staff counts, 10 parameters including the common four.
                objCmd.Parameters.Add(New SqlParameter("@dokterrs", strdokterrs))
                objCmd.Parameters.Add(New SqlParameter("@TenagaKesLainRS", strTenagaKesLainRS))
                objCmd.Parameters.Add(New SqlParameter("@nonkesrs", strnonkesrs))
                objCmd.Parameters.Add(New SqlParameter("@dokterinstan", strdokterinstan))
                objCmd.Parameters.Add(New SqlParameter("@TenagaKesLainInstan", strTenagaKesLainInstan))
                ' The nonkesinstansi property goes out as @nonkesInstan.
                objCmd.Parameters.Add(New SqlParameter("@nonkesInstan", strnonkesinstansi))

            ElseIf (strkdrptrl.Value = "020A" Or strkdrptrl.Value = "020B" _
            Or strkdrptrl.Value = "020C" Or strkdrptrl.Value = "020D") Then
                ' Forms "020A" to "020D" add ten figures, 14 parameters in all. The field strtetap
                ' goes out as @Tetap.
                objCmd.Parameters.Add(New SqlParameter("@Baik", strBaik))
                ' @Sedang comes from strsedang, the same field that forms "011A" to "011C" send as
                ' @sedang. One instance cannot hold two different values for these two form
                ' groups.
                objCmd.Parameters.Add(New SqlParameter("@Sedang", strsedang))
                objCmd.Parameters.Add(New SqlParameter("@Buruk", strBuruk))
                objCmd.Parameters.Add(New SqlParameter("@TurunObatP", strTurunObatP))
                objCmd.Parameters.Add(New SqlParameter("@TurunObatN", strTurunObatN))
                objCmd.Parameters.Add(New SqlParameter("@Tetap", strtetap))
                objCmd.Parameters.Add(New SqlParameter("@PerbaikanAnatromik", strPerbaikanAnatromik))
                objCmd.Parameters.Add(New SqlParameter("@PerbaikanVisus", strPerbaikanVisus))
                ' The property is named PebaikanP, but here it is sent as @PerbaikanP. Search by
                ' the parameter name when tracing it.
                objCmd.Parameters.Add(New SqlParameter("@PerbaikanP", strPebaikanP))
                objCmd.Parameters.Add(New SqlParameter("@PerbaikanN", strPerbaikanN))

            ElseIf (strkdrptrl.Value = "021") Then
                ' Form "021" adds three counts, for 7 parameters.
                objCmd.Parameters.Add(New SqlParameter("@kuratif", strkuratif))
                objCmd.Parameters.Add(New SqlParameter("@Rehabilitatif", strRehabilitatif))
                objCmd.Parameters.Add(New SqlParameter("@Aftercare", strAftercare))

            ElseIf (strkdrptrl.Value = "022") Then
                ' Form "022" adds one integer and two decimals, for 7 parameters.
                objCmd.Parameters.Add(New SqlParameter("@SiklusPengobatan", strSiklusPengobatan))
                ' kehamilan and THB are SqlDecimal, so these two go out as decimal parameters. The
                ' other figures in this branch are integers.
                objCmd.Parameters.Add(New SqlParameter("@Kehamilan", strkehamilan))
                objCmd.Parameters.Add(New SqlParameter("@THB", strTHB))

            ElseIf (strkdrptrl.Value = "023") Then
                ' Form "023" adds eight figures, 12 parameters in all. Five of them are integers,
                ' one is the shared lain, and two are money values.
                objCmd.Parameters.Add(New SqlParameter("@keluarri", strkeluarri))
                objCmd.Parameters.Add(New SqlParameter("@lamarawatri", strlamarawatri))
                objCmd.Parameters.Add(New SqlParameter("@jmlrj", strjmlrj))
                objCmd.Parameters.Add(New SqlParameter("@jmllab", strjmllab))
                objCmd.Parameters.Add(New SqlParameter("@jmlradiologi", strjmlradiologi))
                ' strlain is also sent as @lain by form "015", so forms "015" and "023" share the
                ' lain property.
                objCmd.Parameters.Add(New SqlParameter("@lain", strlain))
                ' seharusnya and diterima are SqlMoney and go out as money parameters.
                objCmd.Parameters.Add(New SqlParameter("@Seharusnya", strseharusnya))
                objCmd.Parameters.Add(New SqlParameter("@Diterima", strditerima))

            ElseIf (strkdrptrl.Value = "024") Then

                ' Form "024" is the largest branch, with 16 figures.
                objCmd.Parameters.Add(New SqlParameter("@RSTKali", strRSTKali))
                objCmd.Parameters.Add(New SqlParameter("@RSTRS", strRSTRS))
                objCmd.Parameters.Add(New SqlParameter("@PuskesTKali", strPuskesTKali))
                objCmd.Parameters.Add(New SqlParameter("@PuskesTPuskes", strPuskesTPuskes))
                objCmd.Parameters.Add(New SqlParameter("@DrAhli", strDrAhli))
                objCmd.Parameters.Add(New SqlParameter("@DrAhliAsing", strDrAhliAsing))
                objCmd.Parameters.Add(New SqlParameter("@TPasien", strTPasien))
                ' This line reads the RujukBawahPuskes property instead of the field. The getter
                ' returns strRujukBawahPuskes, so the value sent is the same.
                objCmd.Parameters.Add(New SqlParameter("@RujukBawahPuskes", RujukBawahPuskes))
                objCmd.Parameters.Add(New SqlParameter("@RujukBawahFasilLain", strRujukBawahFasilLain))
                objCmd.Parameters.Add(New SqlParameter("@RujukBawahRsLain", strRujukBawahRsLain))
                objCmd.Parameters.Add(New SqlParameter("@KembaliKePuskes", strKembaliKePuskes))
                objCmd.Parameters.Add(New SqlParameter("@KembaliKeFasilLain", strKembaliKeFasilLain))
                objCmd.Parameters.Add(New SqlParameter("@KembaliKeRS", strKembaliKeRS))
                objCmd.Parameters.Add(New SqlParameter("@RujukAtasPasien", strRujukAtasPasien))
                objCmd.Parameters.Add(New SqlParameter("@RujukAtasSendiri", strRujukAtasSendiri))
                objCmd.Parameters.Add(New SqlParameter("@RujukAtasKembali", strRujukAtasKembali))

            End If

            ' Open and execute come after the whole If chain. A failure at either step jumps to
            ' the Catch, and Update keeps its default result of False.
            _mainConnection.Open()
            objCmd.ExecuteNonQuery()
            ' This line is reached only if ExecuteNonQuery did not throw. On every other path the
            ' function keeps its default return value of False.
            Update = True
        Catch ex As Exception
            ' The exception is published here and not rethrown. Callers learn about a failure only
            ' through the False return value.
            ExceptionManager.Publish(ex)

        Finally
            ' This runs on both paths. Calling Close on a connection that was never opened does
            ' nothing, so this is also fine when the failure happened before Open.
            _mainConnection.Close()
            ' Disposes only the command. _mainConnection stays with the base class for later calls
            ' on this instance.
            objCmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Runs the procedure named in SP to set the posting flag for the form and period. Only these
    ''' five values are sent. None of the figure properties are included.
    ''' </summary>
    Public Function UpdateStatusPosting() As Boolean
        ' A fresh command per call, as in the other methods. The same SP field serves all four
        ' methods, so SP must name the posting procedure before this call. Otherwise a name left
        ' over from an earlier Insert or Update call would be run instead.
        Dim objCmd As SqlCommand = New SqlCommand
        objCmd.CommandText = strSP.Value
        objCmd.CommandType = CommandType.StoredProcedure
        objCmd.Connection = _mainConnection
        Try
            objCmd.Parameters.Add(New SqlParameter("@bulan", strbulan))
            objCmd.Parameters.Add(New SqlParameter("@bulan2", strbulan2))
            objCmd.Parameters.Add(New SqlParameter("@tahun", strtahun))
            ' Like Insert, this sends @kdrptrl but not @kdlaporan. The posting call is therefore
            ' keyed by period and form code only.
            objCmd.Parameters.Add(New SqlParameter("@kdrptrl", strkdrptrl))
            ' The posting setter accepts Null, so a Null SqlBoolean goes to the procedure as NULL.
            objCmd.Parameters.Add(New SqlParameter("@posting", _posting))


            _mainConnection.Open()
            ' As in Insert, the returned row count is ignored. A call that matches no row still
            ' counts as done.
            objCmd.ExecuteNonQuery()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        End Try
        _mainConnection.Close()
        objCmd.Dispose()
        ' Returns True after a published failure as well, so the result says nothing about whether
        ' the flag was actually written.
        Return True
    End Function

#End Region

#Region "Attributes"

    Public Property Kdsub() As SqlString
        Get
            Return strkdsub
        End Get
        Set(ByVal Value As SqlString)
            strkdsub = Value
        End Set
    End Property


    ''' <summary>
    ''' Name of the stored procedure that Insert, UpdateProses, Update and UpdateStatusPosting all
    ''' execute. Set it to the matching procedure before each call. Null is accepted here, but it
    ''' makes those methods throw.
    ''' </summary>
    Public Property SP() As SqlString
        Get
            Return strSP
        End Get
        Set(ByVal Value As SqlString)
            strSP = Value
        End Set
    End Property


    Public Property DT() As SqlString
        Get
            Return strDT
        End Get
        Set(ByVal Value As SqlString)
            strDT = Value
        End Set
    End Property


    Public Property bulan() As SqlString
        Get
            Return strbulan
        End Get
        Set(ByVal Value As SqlString)
            ' The setters in this class reject Null with ArgumentOutOfRangeException. They accept
            ' any other value, including an empty string or a negative number.
            If Value.IsNull Then
                ' The first argument becomes the exception's ParamName and the second its Message.
                ' A caller catching this can tell from ParamName which property refused the Null.
                Throw New ArgumentOutOfRangeException("bulan", _
                              "bulan can't be empty")
            Else
                strbulan = Value
            End If
        End Set
    End Property

    Public Property bulan2() As SqlString
        Get
            Return strbulan2
        End Get
        Set(ByVal Value As SqlString)
            ' Unlike bulan and tahun, bulan2 accepts Null. A Null value is sent as a NULL @bulan2.
            strbulan2 = Value
        End Set
    End Property

    Public Property tahun() As SqlString
        Get
            Return strtahun
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("tahun", _
                              "tahun can't be empty")
            Else
                strtahun = Value
            End If

        End Set
    End Property


    ''' <summary>
    ''' Once set, this cannot return to Null. An instance reused for another form must be given the
    ''' new code explicitly; otherwise the old code stays and Update picks the old branch.
    ''' </summary>
    Public Property kdrptrl() As SqlString
        Get
            Return strkdrptrl
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdrptrl", _
                              "kdrptrl can't be empty")
            Else
                strkdrptrl = Value
            End If
        End Set
    End Property

    Public Property Nomor() As SqlString
        Get
            Return strNomor
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nomor", _
                              "Nomor can't be empty")
            Else
                strNomor = Value
            End If
        End Set
    End Property

    Public Property kdlaporan() As SqlString
        Get
            Return strkdlaporan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdlaporan", _
                              "kdlaporan can't be empty")
            Else
                strkdlaporan = Value
            End If
        End Set
    End Property

    Public Property posting() As SqlBoolean
        Get
            Return _posting
        End Get
        Set(ByVal Value As SqlBoolean)
            ' No Null check, unlike the identifying properties above.
            _posting = Value
        End Set
    End Property

#Region "RL 1.1"
    ''' <summary>
    ''' The properties in this region are sent by Update only when kdrptrl is "001".
    ''' </summary>
    Public Property awaltri() As SqlInt32
        Get
            Return strAwalTri
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                ' The exception carries the name "awal", not "awaltri", as its ParamName.
                Throw New ArgumentOutOfRangeException("awal", "awal can't be empty")
            Else
                strAwalTri = Value
            End If
        End Set
    End Property
    Public Property masuk() As SqlInt32
        Get
            Return strmasuk
        End Get
        Set(ByVal Value As SqlInt32)
            ' A plain Integer assigned to this property widens to a non-Null SqlInt32. Only an
            ' explicit SqlInt32.Null, or a Null carried over from another SqlTypes value, reaches
            ' this throw.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("masuk", "masuk can't be empty")
            Else
                strmasuk = Value
            End If
        End Set
    End Property

    Public Property keluarhdp() As SqlInt32
        Get
            Return strkeluarhdp
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("keluarhdp", "keluarhdp can't be empty")
            Else
                strkeluarhdp = Value
            End If
        End Set
    End Property
    Public Property keluarmatiK48() As SqlInt32
        Get
            Return strkeluarmatiK48
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("keluarmatiK48", "keluarmatiK48 can't be empty")
            Else
                strkeluarmatiK48 = Value
            End If
        End Set
    End Property
    Public Property keluarmatiL48() As SqlInt32
        Get
            Return strkeluarmatiL48
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("keluarmatiL48", "keluarmatiL48 can't be empty")
            Else
                strkeluarmatiL48 = Value
            End If
        End Set
    End Property
    Public Property JmlMati() As SqlInt32
        Get
            Return strJmlMati
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("JmlMati", "JmlMati can't be empty")
            Else
                strJmlMati = Value
            End If
        End Set
    End Property
    Public Property JmlLamaDirawat() As SqlInt32
        Get
            Return strJmlLamaDirawat
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("JmlLamaDirawat", "JmlLamaDirawat can't be empty")
            Else
                strJmlLamaDirawat = Value
            End If
        End Set
    End Property
    Public Property akhirtri() As SqlInt32
        Get
            Return strAkhirTri
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("AkhirTri", "AkhirTri can't be empty")
            Else
                strAkhirTri = Value
            End If
        End Set
    End Property

    Public Property JmlHariPerawatan() As SqlInt32
        Get
            Return strJmlHariPerawatan
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("JmlHariPerawatan", "JmlHariPerawatan can't be empty")
            Else
                strJmlHariPerawatan = Value
            End If
        End Set
    End Property


    ''' <summary>
    ''' kelasutama, kelas1, kelas2, kelas3 and nonkelas are five separate counts. The class does not
    ''' check that they add up to any other figure.
    ''' </summary>
    Public Property kelasutama() As SqlInt32
        Get
            Return strkelasutama
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kelasutama", "kelasutama can't be empty")
            Else
                strkelasutama = Value
            End If
        End Set
    End Property
    Public Property kelas1() As SqlInt32
        Get
            Return strkelas1
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kelas1", "kelas1 can't be empty")
            Else
                strkelas1 = Value
            End If
        End Set
    End Property
    Public Property kelas2() As SqlInt32
        Get
            Return strkelas2
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kelas2", "kelas2 can't be empty")
            Else
                strkelas2 = Value
            End If
        End Set
    End Property
    Public Property kelas3() As SqlInt32
        Get
            Return strkelas3
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kelas3", "kelas3 can't be empty")
            Else
                strkelas3 = Value
            End If
        End Set
    End Property

    Public Property nonkelas() As SqlInt32
        Get
            Return strnonkelas
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nonkelas", "nonkelas can't be empty")
            Else
                strnonkelas = Value
            End If
        End Set
    End Property
#End Region

#Region "RL 1.2"

    Public Property Value() As SqlInt32
        Get
            Return strValue
        End Get
        Set(ByVal Value As SqlInt32)
            ' Inside this setter the parameter named Value hides the property of the same name.
            ' Value.IsNull tests the incoming argument, and the assignment below stores it in
            ' strValue without calling the setter again.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Value", "Value can't be empty")
            Else
                strValue = Value
            End If
        End Set
    End Property
#End Region

#Region "RL 1.3"

    ''' <summary>
    ''' baru and ulang are sent only for form "003".
    ''' </summary>
    Public Property baru() As SqlInt32
        Get
            Return strbaru
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("baru", "baru can't be empty")
            Else
                strbaru = Value
            End If
        End Set
    End Property
    Public Property ulang() As SqlInt32
        Get
            Return strulang
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("ulang", "ulang can't be empty")
            Else
                strulang = Value
            End If
        End Set
    End Property
#End Region

#Region "RL 1.4"

    ''' <summary>
    ''' Sent only for form "004".
    ''' </summary>
    Public Property beratbayiL() As SqlInt32
        Get
            Return strberatbayiL
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("beratbayiL", "beratbayiL can't be empty")
            Else
                strberatbayiL = Value
            End If
        End Set
    End Property
    Public Property beratbayiK() As SqlInt32
        Get
            Return strberatbayiK
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("beratbayiK", "beratbayiK can't be empty")
            Else
                strberatbayiK = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' RujukanJml and RujukanMati pair with NonRujukanJml and NonRujukanMati. All four are sent
    ''' independently for form "004", with no check that the deaths stay within the totals.
    ''' </summary>
    Public Property RujukanJml() As SqlInt32
        Get
            Return strRujukanJml
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("RujukanJml", "RujukanJml can't be empty")
            Else
                strRujukanJml = Value
            End If
        End Set
    End Property
    Public Property RujukanMati() As SqlInt32
        Get
            Return strRujukanMati
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("RujukanMati", "RujukanMati can't be empty")
            Else
                strRujukanMati = Value
            End If
        End Set
    End Property
    Public Property NonRujukanJml() As SqlInt32
        Get
            Return strNonRujukanJml
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NonRujukanJml", "NonRujukanJml can't be empty")
            Else
                strNonRujukanJml = Value
            End If
        End Set
    End Property
    Public Property NonRujukanMati() As SqlInt32
        Get
            Return strNonRujukanMati
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NonRujukanMati", "NonRujukanMati can't be empty")
            Else
                strNonRujukanMati = Value
            End If
        End Set
    End Property
    Public Property Dirujukkeatas() As SqlInt32
        Get
            Return strDirujukkeatas
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Dirujukkeatas", "Dirujukkeatas can't be empty")
            Else
                strDirujukkeatas = Value
            End If
        End Set
    End Property
    Public Property total() As SqlInt32
        Get
            Return strtotal
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("total", "total can't be empty")
            Else
                strtotal = Value
            End If
        End Set
    End Property
#End Region

#Region "RL 2.1"

    ''' <summary>
    ''' Sent only for form "005".
    ''' </summary>
    Public Property khususkb() As SqlInt32
        Get
            Return strkhususkb
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("khususkb", "khususkb can't be empty")
            Else
                strkhususkb = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' khusus, besar, sedang and kecil each come as a pair with kb and ud suffixes, eight fields in
    ''' all. poliklinik makes the ninth figure of form "005".
    ''' </summary>
    Public Property khususud() As SqlInt32
        Get
            Return strkhususud
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("khususud", "khususud can't be empty")
            Else
                strkhususud = Value
            End If
        End Set
    End Property
    Public Property besarkb() As SqlInt32
        Get
            Return strbesarkb
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("besarkb", "besarkb can't be empty")
            Else
                strbesarkb = Value
            End If
        End Set
    End Property
    Public Property besarud() As SqlInt32
        Get
            Return strbesarud
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("besarud", "besarud can't be empty")
            Else
                strbesarud = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Separate from the sedang property. Only sedangkb and sedangud belong to form "005", so
    ''' setting sedang has no effect on this form.
    ''' </summary>
    Public Property sedangkb() As SqlInt32
        Get
            Return strsedangkb
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("sedangkb", "sedangkb can't be empty")
            Else
                strsedangkb = Value
            End If
        End Set
    End Property
    Public Property sedangud() As SqlInt32
        Get
            Return strsedangud
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("sedangud", "sedangud can't be empty")
            Else
                strsedangud = Value
            End If
        End Set
    End Property
    Public Property kecilkb() As SqlInt32
        Get
            Return strkecilkb
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kecilkb", "kecilkb can't be empty")
            Else
                strkecilkb = Value
            End If
        End Set
    End Property
    Public Property kecilud() As SqlInt32
        Get
            Return strkecilud
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kecilud", "kecilud can't be empty")
            Else
                strkecilud = Value
            End If
        End Set
    End Property
    Public Property poliklinik() As SqlInt32
        Get
            Return strpoliklinik
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("poliklinik", "poliklinik can't be empty")
            Else
                strpoliklinik = Value
            End If
        End Set
    End Property
#End Region

#Region "RL 2.2"

    ''' <summary>
    ''' Sent for form "007". nonrujukan is also sent for form "014".
    ''' </summary>
    Public Property rujukan() As SqlInt32
        Get
            Return strrujukan
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("rujukan", "rujukan can't be empty")
            Else
                strrujukan = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' A shared field. Setting it for form "014" also changes what a later form "007" call on the
    ''' same instance sends, and the reverse is true as well.
    ''' </summary>
    Public Property nonrujukan() As SqlInt32
        Get
            Return strnonrujukan
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nonrujukan", "nonrujukan can't be empty")
            Else
                strnonrujukan = Value
            End If
        End Set
    End Property
    Public Property rawat() As SqlInt32
        Get
            Return strrawat
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("rawat", "rawat can't be empty")
            Else
                strrawat = Value
            End If
        End Set
    End Property
    Public Property rujuk() As SqlInt32
        Get
            Return strrujuk
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("rujuk", "rujuk can't be empty")
            Else
                strrujuk = Value
            End If
        End Set
    End Property
    Public Property pulang() As SqlInt32
        Get
            Return strpulang
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pulang", "pulang can't be empty")
            Else
                strpulang = Value
            End If
        End Set
    End Property
    Public Property matisblmrawat() As SqlInt32
        Get
            Return strmatisblmrawat
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("matisblmrawat", "matisblmrawat can't be empty")
            Else
                strmatisblmrawat = Value
            End If
        End Set
    End Property
#End Region

#Region "RL 3.1"

    ''' <summary>
    ''' Sent for forms "011A", "011B" and "011C", together with Skrining and Konfirmasi.
    ''' </summary>
    Public Property sederhana() As SqlInt32
        Get
            Return strsederhana
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("sederhana", "sederhana can't be empty")
            Else
                strsederhana = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The setter has no notion of which form is current. Whichever of the two groups Update runs
    ''' for reads the last value stored here.
    ''' </summary>
    Public Property sedang() As SqlInt32
        Get
            Return strsedang
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("sedang", "sedang can't be empty")
            Else
                strsedang = Value
            End If
        End Set
    End Property
    Public Property canggih() As SqlInt32
        Get
            Return strcanggih
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("canggih", "canggih can't be empty")
            Else
                strcanggih = Value
            End If
        End Set
    End Property

    Public Property ptotal() As SqlInt32
        Get
            Return strptotal
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("ptotal", "ptotal can't be empty")
            Else
                strptotal = Value
            End If
        End Set
    End Property
#End Region

#Region "RL 3.2"

    Public Property Skrining() As SqlInt32
        Get
            Return strSkrining
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Skrining", "Skrining can't be empty")
            Else
                strSkrining = Value
            End If
        End Set
    End Property
    Public Property Konfirmasi() As SqlInt32
        Get
            Return strKonfirmasi
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Konfirmasi", "Konfirmasi can't be empty")
            Else
                strKonfirmasi = Value
            End If
        End Set
    End Property
#End Region

#Region "RL 3.4"

    ''' <summary>
    ''' jmlobat, stokObat, StokFormularium, rj, ugd, ri and totallayanr are sent for forms "012A"
    ''' and "012B".
    ''' </summary>
    Public Property jmlobat() As SqlInt32
        Get
            Return strjmlobat
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jmlobat", "jmlobat can't be empty")
            Else
                strjmlobat = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' A SqlInt32, so stock is a whole number. A Decimal amount does not convert to it implicitly,
    ''' and the caller must convert or round it before assigning.
    ''' </summary>
    Public Property stokObat() As SqlInt32
        Get
            Return strstokObat
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("stokObat", "stokObat can't be empty")
            Else
                strstokObat = Value
            End If
        End Set
    End Property
    Public Property StokFormularium() As SqlInt32
        Get
            Return strStokFormularium
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("StokFormularium", "StokFormularium can't be empty")
            Else
                strStokFormularium = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' rj, ugd and ri are three independent counts sent for "012A" and "012B". totallayanr goes out
    ''' as its own figure and is not derived from them here.
    ''' </summary>
    Public Property rj() As SqlInt32
        Get
            Return strrj
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("rj", "rj can't be empty")
            Else
                strrj = Value
            End If
        End Set
    End Property
    Public Property ugd() As SqlInt32
        Get
            Return strugd
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("ugd", "ugd can't be empty")
            Else
                strugd = Value
            End If
        End Set
    End Property
    Public Property ri() As SqlInt32
        Get
            Return strri
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("ri", "ri can't be empty")
            Else
                strri = Value
            End If
        End Set
    End Property
    Public Property totalr() As SqlInt32
        Get
            Return strtotalr
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("totalr", "totalr can't be empty")
            Else
                strtotalr = Value
            End If
        End Set
    End Property

    Public Property totalp() As SqlInt32
        Get
            Return strtotalp
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("totalp", "totalp can't be empty")
            Else
                strtotalp = Value
            End If
        End Set
    End Property


    Public Property totallayanr() As SqlInt32
        Get
            Return strtotallayanr
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("totallayanr", "totallayanr can't be empty")
            Else
                strtotallayanr = Value
            End If
        End Set
    End Property

    Public Property totallayanp() As SqlInt32
        Get
            Return strtotallayanp
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("totallayanp", "totallayanp can't be empty")
            Else
                strtotallayanp = Value
            End If
        End Set
    End Property
#End Region

#Region "RL 4.5"

    ''' <summary>
    ''' Sent for form "014", alongside nonrujukan and rujukanatas.
    ''' </summary>
    Public Property rujukanri() As SqlInt32
        Get
            Return strrujukanri
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("rujukanri", "rujukanri can't be empty")
            Else
                strrujukanri = Value
            End If
        End Set
    End Property

    Public Property rujukanrj() As SqlInt32
        Get
            Return strrujukanrj
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("rujukanrj", "rujukanrj can't be empty")
            Else
                strrujukanrj = Value
            End If
        End Set
    End Property
    Public Property kunjunganulang() As SqlInt32
        Get
            Return strkunjunganulang
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kunjunganulang", "kunjunganulang can't be empty")
            Else
                strkunjunganulang = Value
            End If
        End Set
    End Property
    Public Property jmlkeluhan() As SqlInt32
        Get
            Return strjmlkeluhan
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jmlkeluhan", "jmlkeluhan can't be empty")
            Else
                strjmlkeluhan = Value
            End If
        End Set
    End Property

    Public Property rujukanatas() As SqlInt32
        Get
            Return strrujukanatas
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("rujukanatas", "rujukanatas can't be empty")
            Else
                strrujukanatas = Value
            End If
        End Set
    End Property
#End Region

#Region "RL 6.1"

    ''' <summary>
    ''' pemasangan is the one SqlString in form "015", so it goes out as a string parameter. Its
    ''' siblings go out as integers.
    ''' </summary>
    Public Property pemasangan() As SqlString
        Get
            Return strpemasangan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pemasangan", "pemasangan can't be empty")
            Else
                strpemasangan = Value
            End If
        End Set
    End Property
    Public Property pemutaran() As SqlInt32
        Get
            Return strpemutaran
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pemutaran", "pemutaran can't be empty")
            Else
                strpemutaran = Value
            End If
        End Set
    End Property
    Public Property ceramah() As SqlInt32
        Get
            Return strceramah
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("ceramah", "ceramah can't be empty")
            Else
                strceramah = Value
            End If
        End Set
    End Property
    Public Property demonstrasi() As SqlInt32
        Get
            Return strdemonstrasi
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("demonstrasi", "demonstrasi can't be empty")
            Else
                strdemonstrasi = Value
            End If
        End Set
    End Property
    Public Property pameran() As SqlInt32
        Get
            Return strpameran
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pameran", "pameran can't be empty")
            Else
                strpameran = Value
            End If
        End Set
    End Property

    Public Property Pelatihan() As SqlInt32
        Get
            Return strPelatihan
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Pelatihan", "Pelatihan can't be empty")
            Else
                strPelatihan = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared between forms "015" and "023".
    ''' </summary>
    Public Property lain() As SqlInt32
        Get
            Return strlain
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("lain", "lain can't be empty")
            Else
                strlain = Value
            End If
        End Set
    End Property
#End Region


#Region "RL 7"

    ''' <summary>
    ''' Sent for form "017". AsalNegara, StatusPegawai and JenisPelayanan are strings; the rest are
    ''' integers.
    ''' </summary>
    Public Property AsalNegara() As SqlString
        Get
            Return strAsalNegara
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("AsalNegara", "AsalNegara can't be empty")
            Else
                strAsalNegara = Value
            End If
        End Set
    End Property

    Public Property StatusPegawai() As SqlString
        Get
            Return strStatusPegawai
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("StatusPegawai", "StatusPegawai can't be empty")
            Else
                strStatusPegawai = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' An integer count, unlike the three text values that sit beside it in form "017". A caller
    ''' holding text must convert it to an integer before assigning.
    ''' </summary>
    Public Property LamaDomisili() As SqlInt32
        Get
            Return strLamaDomisili
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("LamaDomisili", "LamaDomisili can't be empty")
            Else
                strLamaDomisili = Value
            End If
        End Set
    End Property

    Public Property JenisPelayanan() As SqlString
        Get
            Return strJenisPelayanan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("JenisPelayanan", "JenisPelayanan can't be empty")
            Else
                strJenisPelayanan = Value
            End If
        End Set
    End Property

    Public Property Jumlah() As SqlInt32
        Get
            Return strJumlah
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jumlah", "Jumlah can't be empty")
            Else
                strJumlah = Value
            End If
        End Set
    End Property

#End Region

#Region "RL8"

    ''' <summary>
    ''' Sent for form "019".
    ''' </summary>
    Public Property dokterrs() As SqlInt32
        Get
            Return strdokterrs
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("dokterrs", "dokterrs can't be empty")
            Else
                strdokterrs = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The RS trio (dokterrs, TenagaKesLainRS, nonkesrs) and the instan trio (dokterinstan,
    ''' TenagaKesLainInstan, nonkesinstansi) are six separate parameters. No totals are computed
    ''' from them here.
    ''' </summary>
    Public Property TenagaKesLainRS() As SqlInt32
        Get
            Return strTenagaKesLainRS
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("TenagaKesLainRS", "TenagaKesLainRS can't be empty")
            Else
                strTenagaKesLainRS = Value
            End If
        End Set
    End Property

    Public Property nonkesrs() As SqlInt32
        Get
            Return strnonkesrs
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nonkesrs", "nonkesrs can't be empty")
            Else
                strnonkesrs = Value
            End If
        End Set
    End Property

    Public Property dokterinstan() As SqlInt32
        Get
            Return strdokterinstan
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("dokterinstan", "dokterinstan can't be empty")
            Else
                strdokterinstan = Value
            End If
        End Set
    End Property

    Public Property TenagaKesLainInstan() As SqlInt32
        Get
            Return strTenagaKesLainInstan
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("TenagaKesLainInstan", "TenagaKesLainInstan can't be empty")
            Else
                strTenagaKesLainInstan = Value
            End If
        End Set
    End Property

    Public Property nonkesinstansi() As SqlInt32
        Get
            Return strnonkesinstansi
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nonkesinstansi", "nonkesinstansi can't be empty")
            Else
                strnonkesinstansi = Value
            End If
        End Set
    End Property

#End Region

#Region "RL 9"

    ''' <summary>
    ''' Sent for forms "020A" to "020D". That branch also sends sedang.
    ''' </summary>
    Public Property Baik() As SqlInt32
        Get
            Return strBaik
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Baik", "Baik can't be empty")
            Else
                strBaik = Value
            End If
        End Set
    End Property

    Public Property Buruk() As SqlInt32
        Get
            Return strBuruk
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Buruk", "Buruk can't be empty")
            Else
                strBuruk = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' TurunObatP and TurunObatN, like PebaikanP and PerbaikanN, come as P/N pairs. Each member of
    ''' a pair is its own parameter for forms "020A" to "020D".
    ''' </summary>
    Public Property TurunObatP() As SqlInt32
        Get
            Return strTurunObatP
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("TurunObatP", "TurunObatP can't be empty")
            Else
                strTurunObatP = Value
            End If
        End Set
    End Property

    Public Property TurunObatN() As SqlInt32
        Get
            Return strTurunObatN
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("TurunObatN", "TurunObatN can't be empty")
            Else
                strTurunObatN = Value
            End If
        End Set
    End Property

    Public Property tetap() As SqlInt32
        Get
            Return strtetap
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("tetap", "tetap can't be empty")
            Else
                strtetap = Value
            End If
        End Set
    End Property

    Public Property PerbaikanAnatromik() As SqlInt32
        Get
            Return strPerbaikanAnatromik
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("PerbaikanAnatromik", "PerbaikanAnatromik can't be empty")
            Else
                strPerbaikanAnatromik = Value
            End If
        End Set
    End Property

    Public Property PerbaikanVisus() As SqlInt32
        Get
            Return strPerbaikanVisus
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("PerbaikanVisus", "PerbaikanVisus can't be empty")
            Else
                strPerbaikanVisus = Value
            End If
        End Set
    End Property

    Public Property PebaikanP() As SqlInt32
        Get
            Return strPebaikanP
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("PebaikanP", "PebaikanP can't be empty")
            Else
                strPebaikanP = Value
            End If
        End Set
    End Property

    Public Property PerbaikanN() As SqlInt32
        Get
            Return strPerbaikanN
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("PerbaikanN", "PerbaikanN can't be empty")
            Else
                strPerbaikanN = Value
            End If
        End Set
    End Property

#End Region

#Region "RL 10"

    ''' <summary>
    ''' Sent for form "021".
    ''' </summary>
    Public Property kuratif() As SqlInt32
        Get
            Return strkuratif
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kuratif", "kuratif can't be empty")
            Else
                strkuratif = Value
            End If
        End Set
    End Property

    Public Property Rehabilitatif() As SqlInt32
        Get
            Return strRehabilitatif
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Rehabilitatif", "Rehabilitatif can't be empty")
            Else
                strRehabilitatif = Value
            End If
        End Set
    End Property

    Public Property Aftercare() As SqlInt32
        Get
            Return strAftercare
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Aftercare", "Aftercare can't be empty")
            Else
                strAftercare = Value
            End If
        End Set
    End Property

#End Region

#Region "RL11"

    ''' <summary>
    ''' Sent for form "022".
    ''' </summary>
    Public Property SiklusPengobatan() As SqlInt32
        Get
            Return strSiklusPengobatan
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("SiklusPengobatan", "SiklusPengobatan can't be empty")
            Else
                strSiklusPengobatan = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A SqlDecimal. A VB Decimal widens to it implicitly, so callers can assign a value such as
    ''' 12.5D directly. Null is rejected, as for the integer figures.
    ''' </summary>
    Public Property kehamilan() As SqlDecimal
        Get
            Return strkehamilan
        End Get
        Set(ByVal Value As SqlDecimal)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kehamilan", "kehamilan can't be empty")
            Else
                strkehamilan = Value
            End If
        End Set
    End Property

    Public Property THB() As SqlDecimal
        Get
            Return strTHB
        End Get
        Set(ByVal Value As SqlDecimal)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("THB", "THB can't be empty")
            Else
                strTHB = Value
            End If
        End Set
    End Property

#End Region

#Region "RL12"

    ''' <summary>
    ''' Sent for form "023", together with lain, seharusnya and diterima.
    ''' </summary>
    Public Property keluarri() As SqlInt32
        Get
            Return strkeluarri
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("keluarri", "keluarri can't be empty")
            Else
                strkeluarri = Value
            End If
        End Set
    End Property
    Public Property lamarawatri() As SqlInt32
        Get
            Return strlamarawatri
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("lamarawatri", "lamarawatri can't be empty")
            Else
                strlamarawatri = Value
            End If
        End Set
    End Property

    Public Property jmllab() As SqlInt32
        Get
            Return strjmllab
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                ' The exception's ParamName is "lab", not "jmllab".
                Throw New ArgumentOutOfRangeException("lab", "lab can't be empty")
            Else
                strjmllab = Value
            End If
        End Set
    End Property

    Public Property jmlrj() As SqlInt32
        Get
            Return strjmlrj
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jmlrj", "jmlrj can't be empty")
            Else
                strjmlrj = Value
            End If
        End Set
    End Property

    Public Property jmlradiologi() As SqlInt32
        Get
            Return strjmlradiologi
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                ' The exception's ParamName is "radiologi", not "jmlradiologi".
                Throw New ArgumentOutOfRangeException("radiologi", "radiologi can't be empty")
            Else
                strjmlradiologi = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A Decimal widens to SqlMoney. A value outside SqlMoney's range fails with an
    ''' OverflowException during that conversion, before this setter runs.
    ''' </summary>
    Public Property seharusnya() As SqlMoney
        Get
            Return strseharusnya
        End Get
        Set(ByVal Value As SqlMoney)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("seharusnya", "seharusnya can't be empty")
            Else
                strseharusnya = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Independent of seharusnya. The class sends both values as given and computes no difference
    ''' between them.
    ''' </summary>
    Public Property diterima() As SqlMoney
        Get
            Return strditerima
        End Get
        Set(ByVal Value As SqlMoney)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("diterima", "diterima can't be empty")
            Else
                strditerima = Value
            End If
        End Set
    End Property

#End Region

#Region "RL13"


    ''' <summary>
    ''' The properties in this region are sent for form "024".
    ''' </summary>
    Public Property RSTKali() As SqlInt32
        Get
            Return strRSTKali
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("RSTKali", "RSTKali can't be empty")
            Else
                strRSTKali = Value
            End If
        End Set
    End Property

    Public Property RSTRS() As SqlInt32
        Get
            Return strRSTRS
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("RSTRS", "RSTRS can't be empty")
            Else
                strRSTRS = Value
            End If
        End Set
    End Property

    Public Property PuskesTKali() As SqlInt32
        Get
            Return strPuskesTKali
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("PuskesTKali", "PuskesTKali can't be empty")
            Else
                strPuskesTKali = Value
            End If
        End Set
    End Property

    Public Property PuskesTPuskes() As SqlInt32
        Get
            Return strPuskesTPuskes
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("PuskesTPuskes", "PuskesTPuskes can't be empty")
            Else
                strPuskesTPuskes = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' DrAhli and DrAhliAsing are separate counts. The class does not require DrAhliAsing to stay
    ''' within DrAhli.
    ''' </summary>
    Public Property DrAhli() As SqlInt32
        Get
            Return strDrAhli
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("DrAhli", "DrAhli can't be empty")
            Else
                strDrAhli = Value
            End If
        End Set
    End Property

    Public Property DrAhliAsing() As SqlInt32
        Get
            Return strDrAhliAsing
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("DrAhliAsing", "DrAhliAsing can't be empty")
            Else
                strDrAhliAsing = Value
            End If
        End Set
    End Property

    Public Property TPasien() As SqlInt32
        Get
            Return strTPasien
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("TPasien", "TPasien can't be empty")
            Else
                strTPasien = Value
            End If
        End Set
    End Property

    Public Property RujukBawahPuskes() As SqlInt32
        Get
            Return strRujukBawahPuskes
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("RujukBawahPuskes", "RujukBawahPuskes can't be empty")
            Else
                strRujukBawahPuskes = Value
            End If
        End Set
    End Property

    Public Property RujukBawahFasilLain() As SqlInt32
        Get
            Return strRujukBawahFasilLain
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("RujukBawahFasilLain", "RujukBawahFasilLain can't be empty")
            Else
                strRujukBawahFasilLain = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three RujukBawah, three KembaliKe and three RujukAtas figures are nine of the 16 form
    ''' "024" parameters. Each one is set and sent on its own, with no cross-check between them.
    ''' </summary>
    Public Property RujukBawahRsLain() As SqlInt32
        Get
            Return strRujukBawahRsLain
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("RujukBawahRsLain", "RujukBawahRsLain can't be empty")
            Else
                strRujukBawahRsLain = Value
            End If
        End Set
    End Property

    Public Property KembaliKePuskes() As SqlInt32
        Get
            Return strKembaliKePuskes
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KembaliKePuskes", "KembaliKePuskes can't be empty")
            Else
                strKembaliKePuskes = Value
            End If
        End Set
    End Property

    Public Property KembaliKeFasilLain() As SqlInt32
        Get
            Return strKembaliKeFasilLain
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KembaliKeFasilLain", "KembaliKeFasilLain can't be empty")
            Else
                strKembaliKeFasilLain = Value
            End If
        End Set
    End Property

    Public Property KembaliKeRS() As SqlInt32
        Get
            Return strKembaliKeRS
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KembaliKeRS", "KembaliKeRS can't be empty")
            Else
                strKembaliKeRS = Value
            End If
        End Set
    End Property

    Public Property RujukAtasPasien() As SqlInt32
        Get
            Return strRujukAtasPasien
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("RujukAtasPasien", "RujukAtasPasien can't be empty")
            Else
                strRujukAtasPasien = Value
            End If
        End Set
    End Property

    Public Property RujukAtasSendiri() As SqlInt32
        Get
            Return strRujukAtasSendiri
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("RujukAtasSendiri", "RujukAtasSendiri can't be empty")
            Else
                strRujukAtasSendiri = Value
            End If
        End Set
    End Property

    Public Property RujukAtasKembali() As SqlInt32
        Get
            Return strRujukAtasKembali
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("RujukAtasKembali", "RujukAtasKembali can't be empty")
            Else
                strRujukAtasKembali = Value
            End If
        End Set
    End Property

#End Region


#End Region


End Class
