Imports DRAVANIX.Medinfras.Common
Imports System.Data
Imports System.Data.SqlClient

''' <summary>
''' Holds one laboratory test row in private fields and moves it between those fields and the
''' database through stored procedures on the inherited _mainConnection. Callers fill the fields
''' through the properties and then call Insert or Update, or set KdTest and call SelectOne to load
''' the row back into the same fields. Each method opens the connection itself and closes it in its
''' Finally block, so the connection must be closed whenever one of these methods is called.
''' </summary>
Public Class ItemServiceLab
    Inherits BRInteractionBase
#Region " Class Member Declarations "
    ''' <summary>
    ''' String fields stay Nothing until a property sets them or SelectOne loads them, and Insert
    ''' and Update pass them to the procedure exactly as they are.
    ''' </summary>
    Private _nmtest, _nmtest2, _kdtest, _kdaccount, _hasil, _kdgrouptarif, _kddepkes, _kdrujukan As String
    Private _cetakan, _prasyaratpemeriksaandantest As String
    ''' <summary>
    ''' _kdgroup and _kdkel are Decimal, so their parameters go out as decimals; _kdgroup is also
    ''' the only filter SelectAll_ByKdGroup sends.
    ''' </summary>
    Private _discmember, _persenjm, _kdgroup, _kdkel As Decimal
    Private _jwperiksa As Decimal
    Private _cito, _penyulit, _layanvar, _adm, _costsh, _nonaskes As Boolean
    Private _rahasia, _layan As Boolean
    Private _aktif, _tampil As Boolean
    Private _nonastek As Boolean
    Private _semuapjmbayar As Boolean
    Private _semuakelas As Boolean
    Private _jaminselisih As Boolean
    Private _paket As Boolean
    Private _layandiskon As Boolean
    Private _isHasilFreeText As Boolean

    ''' <summary>
    ''' These four fields are sent last by Insert and Update. SelectOne fills them from
    ''' kdkelasperiksa, KdJasa, kdKlpAktiva and CommunicationCode.
    ''' </summary>
    Private _kdkelasperiksa As String
    Private _KdJasa As String
    Private _KdKlpAktiva As String
    Private _CommCode As String

#End Region

#Region " Class Constructor "
    ''' <summary>
    ''' Leaves ConnectionString unset, so the caller has to supply it before any database method is
    ''' used.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ' Stores the connection string on the inherited base member, which the data methods rely
        ' on through _mainConnection.
        Me.ConnectionString = strConnectionString
    End Sub
#End Region

#Region " Class Methods "
    ''' <summary>
    ''' Inserting a Laboratory record on the database
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        ' A new command is built on every call and disposed in Finally, so no parameters carry
        ' over from one call to the next.
        Dim cmdToExecute As SqlCommand = New SqlCommand

        ' Insert and Update send the same parameter set, and the name of the stored procedure is
        ' their only difference.
        cmdToExecute.CommandText = "dbo.[splb_Test_Insert]"

        'Mark the Command as a SPROC
        cmdToExecute.CommandType = CommandType.StoredProcedure

        ' _mainConnection is shared by every method here, which is why each method opens it only
        ' inside Try and always closes it afterwards.
        cmdToExecute.Connection = _mainConnection

        Try

            'Add Parameters to SPROC
            cmdToExecute.Parameters.AddWithValue("@kdtest", _kdtest)
            ' Parameters are bound by name, so each name must match the procedure's declared name.
            ' A field that is still Nothing is sent with no value, and SqlClient then treats that
            ' parameter as not supplied.
            cmdToExecute.Parameters.AddWithValue("@nmtest", _nmtest)
            cmdToExecute.Parameters.AddWithValue("@nmtest2", _nmtest2)
            cmdToExecute.Parameters.AddWithValue("@kdkel", _kdkel)
            cmdToExecute.Parameters.AddWithValue("@kdgroup", _kdgroup)
            cmdToExecute.Parameters.AddWithValue("@kdgrouptarif", _kdgrouptarif)
            cmdToExecute.Parameters.AddWithValue("@cito", _cito)
            cmdToExecute.Parameters.AddWithValue("@penyulit", _penyulit)
            cmdToExecute.Parameters.AddWithValue("@layanvar", _layanvar)
            cmdToExecute.Parameters.AddWithValue("@adm", _adm)
            cmdToExecute.Parameters.AddWithValue("@nonaskes", _nonaskes)
            cmdToExecute.Parameters.AddWithValue("@nonastek", _nonastek)
            cmdToExecute.Parameters.AddWithValue("@kdaccount", _kdaccount)
            cmdToExecute.Parameters.AddWithValue("@semuapjmbayar", _semuapjmbayar)
            cmdToExecute.Parameters.AddWithValue("@discmember", _discmember)
            cmdToExecute.Parameters.AddWithValue("@jaminselisih", _jaminselisih)
            cmdToExecute.Parameters.AddWithValue("@persenjm", _persenjm)

            ' _hasil may legitimately be Nothing, for example after SelectOne read a null hasil
            ' column, and is then sent without a value.
            cmdToExecute.Parameters.AddWithValue("@hasil", _hasil)
            cmdToExecute.Parameters.AddWithValue("@paket", _paket)
            cmdToExecute.Parameters.AddWithValue("@layandiskon", _layandiskon)
            cmdToExecute.Parameters.AddWithValue("@costsh", _costsh)
            cmdToExecute.Parameters.AddWithValue("@semuakelas", _semuakelas)
            cmdToExecute.Parameters.AddWithValue("@kddepkes", _kddepkes)
            cmdToExecute.Parameters.AddWithValue("@kdrujukan", _kdrujukan)
            cmdToExecute.Parameters.AddWithValue("@jwperiksa", _jwperiksa)
            cmdToExecute.Parameters.AddWithValue("@rahasia", _rahasia)
            cmdToExecute.Parameters.AddWithValue("@layan", _layan)
            ' _cetakan has no default, so it stays Nothing unless set through Cetakan or loaded by
            ' SelectOne.
            cmdToExecute.Parameters.AddWithValue("@cetakan", _cetakan)
            cmdToExecute.Parameters.AddWithValue("@kdkelasperiksa", _kdkelasperiksa)
            cmdToExecute.Parameters.AddWithValue("@aktif", _aktif)
            cmdToExecute.Parameters.AddWithValue("@tampil", _tampil)

            cmdToExecute.Parameters.AddWithValue("@KdJasa", _KdJasa)
            ' The parameter name carries a leading s, but the column SelectOne reads is
            ' prasyaratpemeriksaandantest. The name here has to match the procedure, not the
            ' column.
            cmdToExecute.Parameters.AddWithValue("@sprasyaratpemeriksaandantest", _prasyaratpemeriksaandantest)
            cmdToExecute.Parameters.AddWithValue("@kdKlpAktiva", _KdKlpAktiva)
            cmdToExecute.Parameters.AddWithValue("@CommCode", _CommCode)
            ' The Boolean flag fields default to False, so any flag the caller never set is saved
            ' as False.
            cmdToExecute.Parameters.AddWithValue("@IsHasilFreeText", _isHasilFreeText)

            ' Open connection.
            _mainConnection.Open()

            ' Execute query.
            cmdToExecute.ExecuteNonQuery()

            ' Returns True as soon as ExecuteNonQuery completes, without checking the affected row
            ' count. On an exception the Catch publishes it and the function ends with no Return,
            ' so the caller receives False.
            Return True

        Catch ex As Exception
            ' some error occured. Publish the Exception object
            ExceptionManager.Publish(ex)
        Finally
            ' Close connection.
            _mainConnection.Close()
            ' Close runs on both the success and the failure path, so the shared connection is
            ' closed again for the next call. Closing a connection that never opened does nothing.
            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Updating a Laboratory record on the database
    ''' </summary>
    Public Overrides Function Update() As Boolean
        ' Sends the same parameters as Insert; @kdtest identifies the row the procedure is
        ' expected to change.
        Dim cmdToExecute As SqlCommand = New SqlCommand

        ' The procedure receives every field, so a caller updating one value should load the row
        ' with SelectOne first. Otherwise unset fields overwrite stored values with defaults or
        ' missing parameters.
        cmdToExecute.CommandText = "dbo.[splb_Test_Update]"

        'Mark the Command as a SPROC
        cmdToExecute.CommandType = CommandType.StoredProcedure

        cmdToExecute.Connection = _mainConnection

        Try
            'Add Parameters to SPROC
            cmdToExecute.Parameters.AddWithValue("@kdtest", _kdtest)
            cmdToExecute.Parameters.AddWithValue("@nmtest", _nmtest)
            cmdToExecute.Parameters.AddWithValue("@nmtest2", _nmtest2)
            cmdToExecute.Parameters.AddWithValue("@kdkel", _kdkel)
            cmdToExecute.Parameters.AddWithValue("@kdgroup", _kdgroup)
            cmdToExecute.Parameters.AddWithValue("@kdgrouptarif", _kdgrouptarif)
            cmdToExecute.Parameters.AddWithValue("@cito", _cito)
            cmdToExecute.Parameters.AddWithValue("@penyulit", _penyulit)
            cmdToExecute.Parameters.AddWithValue("@layanvar", _layanvar)
            cmdToExecute.Parameters.AddWithValue("@adm", _adm)
            cmdToExecute.Parameters.AddWithValue("@nonaskes", _nonaskes)
            cmdToExecute.Parameters.AddWithValue("@nonastek", _nonastek)
            cmdToExecute.Parameters.AddWithValue("@kdaccount", _kdaccount)
            cmdToExecute.Parameters.AddWithValue("@semuapjmbayar", _semuapjmbayar)
            cmdToExecute.Parameters.AddWithValue("@discmember", _discmember)
            cmdToExecute.Parameters.AddWithValue("@jaminselisih", _jaminselisih)
            cmdToExecute.Parameters.AddWithValue("@persenjm", _persenjm)

            cmdToExecute.Parameters.AddWithValue("@hasil", _hasil)
            cmdToExecute.Parameters.AddWithValue("@paket", _paket)
            cmdToExecute.Parameters.AddWithValue("@layandiskon", _layandiskon)
            cmdToExecute.Parameters.AddWithValue("@costsh", _costsh)
            cmdToExecute.Parameters.AddWithValue("@semuakelas", _semuakelas)
            cmdToExecute.Parameters.AddWithValue("@kddepkes", _kddepkes)
            cmdToExecute.Parameters.AddWithValue("@kdrujukan", _kdrujukan)
            cmdToExecute.Parameters.AddWithValue("@jwperiksa", _jwperiksa)
            cmdToExecute.Parameters.AddWithValue("@rahasia", _rahasia)
            cmdToExecute.Parameters.AddWithValue("@layan", _layan)
            cmdToExecute.Parameters.AddWithValue("@cetakan", _cetakan)
            cmdToExecute.Parameters.AddWithValue("@kdkelasperiksa", _kdkelasperiksa)
            cmdToExecute.Parameters.AddWithValue("@aktif", _aktif)
            cmdToExecute.Parameters.AddWithValue("@tampil", _tampil)

            cmdToExecute.Parameters.AddWithValue("@KdJasa", _KdJasa)
            cmdToExecute.Parameters.AddWithValue("@sprasyaratpemeriksaandantest", _prasyaratpemeriksaandantest)
            cmdToExecute.Parameters.AddWithValue("@kdKlpAktiva", _KdKlpAktiva)
            cmdToExecute.Parameters.AddWithValue("@CommCode", _CommCode)
            cmdToExecute.Parameters.AddWithValue("@IsHasilFreeText", _isHasilFreeText)

            ' Open connection.
            _mainConnection.Open()

            ' Execute query.
            cmdToExecute.ExecuteNonQuery()

            ' True only means no exception occurred. A kdtest that matches no row still returns
            ' True, and any failure is published and yields False.
            Return True

        Catch ex As Exception
            ' some error occured. Publish the Exception object
            ExceptionManager.Publish(ex)
        Finally
            ' Close connection.
            _mainConnection.Close()
            ' The Finally block mirrors Insert's, keeping the connection closed between calls.
            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Delete a Laboratory record on the database
    ''' </summary>
    Public Overrides Function Delete() As Boolean

        ' Only _kdtest is sent, so KdTest must be set before Delete is called.
        Dim cmdToExecute As SqlCommand = New SqlCommand

        ' The procedure is given only the key. Whether related rows block the delete is decided in
        ' the database, not here.
        cmdToExecute.CommandText = "dbo.[splb_Test_Delete]"

        'Mark the Command as a SPROC
        cmdToExecute.CommandType = CommandType.StoredProcedure

        cmdToExecute.Connection = _mainConnection

        Try
            'Add Parameters to SPROC
            cmdToExecute.Parameters.AddWithValue("@kdtest", _kdtest)
            ' Open connection.
            _mainConnection.Open()

            ' Execute query.
            cmdToExecute.ExecuteNonQuery()

            ' Unlike Insert and Update, Delete does not publish failures. Every exception,
            ' whatever its cause, is replaced by one fixed message and the original exception is
            ' not kept as its inner exception, so callers must catch it.
            Return True
        Catch ex As Exception

            ' some error occured. Bubble it to caller
            Throw New Exception("Maaf, Data sudah ada transaksi")
        Finally
            ' Close connection.
            _mainConnection.Close()
            ' Finally still runs while the replacement exception propagates, so the connection is
            ' closed before the caller sees the error.
            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads one row keyed by _kdtest into this object's fields and also returns the table.
    ''' recStatus selects the current, next or previous record relative to that key.
    ''' </summary>
    Public Overrides Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
        Dim ads As SqlDataAdapter
        Dim cmdToExecute As SqlCommand = New SqlCommand

        ' The three cases share the same single @kdtest parameter and differ only in which
        ' procedure is called.
        Select Case recStatus
            Case DRAVANIXRecStatus.CurrentRecord
                cmdToExecute.CommandText = "dbo.[splb_Test_SelectOne]"
            Case DRAVANIXRecStatus.NextRecord
                cmdToExecute.CommandText = "dbo.[splb_Test_SelectOneNext]"
            Case DRAVANIXRecStatus.PrevRecord
                cmdToExecute.CommandText = "dbo.[splb_Test_SelectOnePrev]"
        End Select

        'Mark the Command as a SPROC
        cmdToExecute.CommandType = CommandType.StoredProcedure

        ' The table name lb_test only labels the returned DataTable and has no effect on the
        ' query.
        Dim result As DataTable = New DataTable("lb_test")
        ' The adapter is created before Try so the Finally block can always dispose it.
        ads = New SqlDataAdapter(cmdToExecute)

        cmdToExecute.Connection = _mainConnection
        Try
            'Add Parameters to SPROC
            cmdToExecute.Parameters.AddWithValue("@kdtest", _kdtest)
            ' Open connection.
            _mainConnection.Open()
            'Execute the command
            ads.Fill(result)
            ' When no row comes back, every field keeps its previous value and an empty table is
            ' returned, so callers should check Rows.Count rather than the properties.
            If result.Rows.Count > 0 Then
                ' After a Next or Prev call this overwrites _kdtest with the key of the row found,
                ' so calling again steps one record further in the same direction.
                _kdtest = result.Rows(0)("kdtest")
                _nmtest = result.Rows(0)("nmtest")
                _nmtest2 = result.Rows(0)("nmtest2")
                ' Column values are converted implicitly to each field's type. Apart from hasil
                ' and kdKlpAktiva, a null column raises a cast exception that is published, and
                ' the method then returns Nothing with the fields filled only up to that column.
                _kdgroup = result.Rows(0)("kdgroup")
                _kdkel = result.Rows(0)("kdkel")
                _kdgrouptarif = result.Rows(0)("kdgrouptarif")
                _KdJasa = result.Rows(0)("KdJasa")
                _prasyaratpemeriksaandantest = result.Rows(0)("prasyaratpemeriksaandantest")
                ' A null hasil becomes Nothing, so Hasil returns Nothing rather than an empty
                ' string.
                If result.Rows(0)("hasil") Is DBNull.Value Then
                    _hasil = Nothing
                Else
                    _hasil = result.Rows(0)("hasil")
                End If
                _cito = result.Rows(0)("cito")
                _penyulit = result.Rows(0)("penyulit")
                _layanvar = result.Rows(0)("layanvar")
                _adm = result.Rows(0)("adm")
                _costsh = result.Rows(0)("costsh")
                _nonaskes = result.Rows(0)("nonaskes")
                _nonastek = result.Rows(0)("nonastek")
                _kdaccount = result.Rows(0)("kdaccount")
                _semuapjmbayar = result.Rows(0)("semuapjmbayar")
                _semuakelas = result.Rows(0)("semuakelas")
                _discmember = result.Rows(0)("discmember")
                _jaminselisih = result.Rows(0)("jaminselisih")
                _persenjm = result.Rows(0)("persenjm")
                _paket = result.Rows(0)("paket")
                _layandiskon = result.Rows(0)("layandiskon")
                _kddepkes = result.Rows(0)("kddepkes")
                _kdrujukan = result.Rows(0)("kdrujukan")
                _jwperiksa = result.Rows(0)("jwperiksa")
                _rahasia = result.Rows(0)("rahasia")
                _layan = result.Rows(0)("layan")
                _cetakan = result.Rows(0)("cetakan")
                _kdkelasperiksa = result.Rows(0)("kdkelasperiksa")
                _aktif = result.Rows(0)("aktif")
                ' The flag is read from the IsTampil column, while Insert and Update send it as
                ' @tampil.
                _tampil = result.Rows(0)("IsTampil")
                ' A null kdKlpAktiva becomes an empty string, not Nothing, so a later Update sends
                ' an empty string for @kdKlpAktiva.
                If result.Rows(0)("kdKlpAktiva") Is DBNull.Value Then
                    _KdKlpAktiva = ""
                Else
                    _KdKlpAktiva = result.Rows(0)("kdKlpAktiva")
                End If
                ' The value comes from the CommunicationCode column, but it is written back
                ' through @CommCode.
                _CommCode = result.Rows(0)("CommunicationCode")
                _isHasilFreeText = result.Rows(0)("isHasilFreeText")
            End If
            ' Returns the filled table, which holds the same data just copied into the fields.
            Return result
        Catch ex As Exception
            ' some error occured. Publish the Exception object
            ExceptionManager.Publish(ex)
        Finally
            ' Close connection.
            _mainConnection.Close()
            cmdToExecute.Dispose()
            ' Disposing the adapter after the command releases both objects no matter whether Fill
            ' succeeded.
            ads.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns every row the procedure yields and does not touch any field of this object.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim ads As SqlDataAdapter
        Dim cmdToExecute As SqlCommand = New SqlCommand

        cmdToExecute.CommandText = "dbo.[splb_Test_SelectAll]"

        'Mark the Command as a SPROC
        cmdToExecute.CommandType = CommandType.StoredProcedure

        ' If the connection or Fill fails, the exception is published and the function ends
        ' without a Return, so the caller gets Nothing instead of an empty table.
        Dim result As New System.Data.DataTable("lb_test")
        ads = New SqlDataAdapter(cmdToExecute)

        cmdToExecute.Connection = _mainConnection
        Try

            ' Open connection.
            _mainConnection.Open()

            'Execute the command
            ads.Fill(result)
            ' Callers read rows from the returned table because no state on this object changes.
            Return result
        Catch ex As Exception
            ' some error occured. Publish the Exception object
            ExceptionManager.Publish(ex)
        Finally
            ' Close connection.
            _mainConnection.Close()
            cmdToExecute.Dispose()
            ads.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Lists tests filtered only by the current _kdgroup, which defaults to 0 until kdgroup is set.
    ''' </summary>
    Public Function SelectAll_ByKdGroup() As DataTable
        Dim ads As SqlDataAdapter
        Dim cmdToExecute As SqlCommand = New SqlCommand

        ' This procedure name has no schema prefix, unlike the others in this class.
        cmdToExecute.CommandText = "splb_Test_SelectByKdGroup_V2"

        'Mark the Command as a SPROC
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim result As New DataTable("lb_test")
        ads = New SqlDataAdapter(cmdToExecute)

        cmdToExecute.Connection = _mainConnection
        Try
            'Add Parameters to SPROC
            cmdToExecute.Parameters.AddWithValue("@kdgroup", _kdgroup)
            ' Open connection.
            _mainConnection.Open()

            'Execute the command
            ads.Fill(result)
            ' On failure the exception is published and Nothing is returned, as in SelectAll.
            Return result
        Catch ex As Exception
            ' some error occured. Publish the Exception object
            ExceptionManager.Publish(ex)
        Finally
            ' Close connection.
            _mainConnection.Close()
            cmdToExecute.Dispose()
            ads.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs a text query against lb_test with the caller's condition appended after WHERE, and
    ''' returns every column of the matching rows.
    ''' </summary>
    Public Function SelectAll_ByCustomCondition(ByVal _condition As String) As DataTable
        Dim ads As SqlDataAdapter
        Dim cmdtoExecute As SqlCommand = New SqlCommand
        ' The condition is trimmed and inserted verbatim as SQL text with no parameters. The
        ' caller must pass a complete predicate such as kdgroup = 3, and an empty string leaves a
        ' bare WHERE that fails to parse.
        cmdtoExecute.CommandText = "SELECT * FROM " + " lb_test " + " WHERE " + _condition.Trim
        'mark the command as a text command
        cmdtoExecute.CommandType = CommandType.Text

        ' The table is named differently from the stored procedure methods, which only matters to
        ' callers that look it up by name.
        Dim result As DataTable = New DataTable("lbtestByCustomCondition")
        ads = New SqlDataAdapter(cmdtoExecute)
        cmdtoExecute.Connection = _mainConnection

        Try
            'open connection
            _mainConnection.Open()

            'execute the command
            ads.Fill(result)

            'return the result
            Return result
        Catch ex As Exception
            ' A failing query, including a malformed condition, is published here and the function
            ' returns Nothing.
            ExceptionManager.Publish(ex)
        Finally
            'close connection
            _mainConnection.Close()
            cmdtoExecute.Dispose()
            ads.Dispose()
        End Try
    End Function
#End Region

#Region " Class Property Declarations "

    ''' <summary>
    ''' After SelectOne this is Nothing when the stored hasil was null.
    ''' </summary>
    Public Property Hasil() As String
        Get
            Return _hasil
        End Get
        Set(ByVal value As String)
            _hasil = value
        End Set
    End Property

    Public Property KdDepkes() As String
        Get
            Return _kddepkes
        End Get
        Set(ByVal Value As String)
            _kddepkes = Value
        End Set
    End Property

    Public Property Kdrujukan() As String
        Get
            Return _kdrujukan
        End Get
        Set(ByVal Value As String)
            _kdrujukan = Value
        End Set
    End Property

    ''' <summary>
    ''' This key is sent by Insert, Update, Delete and SelectOne, and after a Next or Prev SelectOne
    ''' it holds the key of the row just loaded.
    ''' </summary>
    Public Property KdTest() As String
        Get
            Return _kdtest
        End Get
        Set(ByVal Value As String)
            _kdtest = Value
        End Set
    End Property

    Public Property NmTest() As String
        Get
            Return _nmtest
        End Get
        Set(ByVal Value As String)
            _nmtest = Value
        End Set
    End Property

    Public Property NmTest2() As String
        Get
            Return _nmtest2
        End Get
        Set(ByVal Value As String)
            _nmtest2 = Value
        End Set
    End Property

    ''' <summary>
    ''' kdgroup is the only value SelectAll_ByKdGroup sends, so set it before calling that method.
    ''' </summary>
    Public Property kdgroup() As Decimal
        Get
            Return _kdgroup
        End Get
        Set(ByVal Value As Decimal)
            _kdgroup = Value
        End Set
    End Property

    Public Property kdkel() As Decimal
        Get
            Return _kdkel
        End Get
        Set(ByVal Value As Decimal)
            _kdkel = Value
        End Set
    End Property

    Public Property kdgrouptarif() As String
        Get
            Return _kdgrouptarif
        End Get
        Set(ByVal Value As String)
            _kdgrouptarif = Value
        End Set
    End Property

    Public Property Rahasia() As Boolean
        Get
            Return _rahasia
        End Get
        Set(ByVal Value As Boolean)
            _rahasia = Value
        End Set
    End Property

    Public Property Layan() As Boolean
        Get
            Return _layan
        End Get
        Set(ByVal Value As Boolean)
            _layan = Value
        End Set
    End Property

    Public Property Cito() As Boolean
        Get
            Return _cito
        End Get
        Set(ByVal Value As Boolean)
            _cito = Value
        End Set
    End Property

    Public Property semuakelas() As Boolean
        Get
            Return _semuakelas
        End Get
        Set(ByVal Value As Boolean)
            _semuakelas = Value
        End Set
    End Property

    Public Property costsh() As Boolean
        Get
            Return _costsh
        End Get
        Set(ByVal Value As Boolean)
            _costsh = Value
        End Set
    End Property

    Public Property Penyulit() As Boolean
        Get
            Return _penyulit
        End Get
        Set(ByVal Value As Boolean)
            _penyulit = Value
        End Set
    End Property

    Public Property LayanVar() As Boolean
        Get
            Return _layanvar
        End Get
        Set(ByVal Value As Boolean)
            _layanvar = Value
        End Set
    End Property

    Public Property Adm() As Boolean
        Get
            Return _adm
        End Get
        Set(ByVal Value As Boolean)
            _adm = Value
        End Set
    End Property

    Public Property NonAstes() As Boolean
        Get
            Return _nonaskes
        End Get
        Set(ByVal Value As Boolean)
            _nonaskes = Value
        End Set
    End Property

    Public Property NonAstek() As Boolean
        Get
            Return _nonastek
        End Get
        Set(ByVal value As Boolean)
            _nonastek = value
        End Set
    End Property

    Public Property KdAccount() As String
        Get
            Return _kdaccount
        End Get
        Set(ByVal Value As String)
            _kdaccount = Value
        End Set
    End Property

    Public Property SemuaPjmBayar() As Boolean
        Get
            Return _semuapjmbayar
        End Get
        Set(ByVal Value As Boolean)
            _semuapjmbayar = Value
        End Set
    End Property

    Public Property JaminSelisih() As Boolean
        Get
            Return _jaminselisih
        End Get
        Set(ByVal Value As Boolean)
            _jaminselisih = Value
        End Set
    End Property

    ''' <summary>
    ''' Jwperiksa is stored as a Decimal and passed to the procedures without any rounding.
    ''' </summary>
    Public Property Jwperiksa() As Decimal
        Get
            Return _jwperiksa
        End Get
        Set(ByVal Value As Decimal)
            _jwperiksa = Value
        End Set
    End Property

    Public Property DiscMember() As Decimal
        Get
            Return _discmember
        End Get
        Set(ByVal Value As Decimal)
            _discmember = Value
        End Set
    End Property

    Public Property PersenJm() As Decimal
        Get
            Return _persenjm
        End Get
        Set(ByVal Value As Decimal)
            _persenjm = Value
        End Set
    End Property

    Public Property Paket() As Boolean
        Get
            Return _paket
        End Get
        Set(ByVal Value As Boolean)
            _paket = Value
        End Set
    End Property

    Public Property LayanDiskon() As Boolean
        Get
            Return _layandiskon
        End Get
        Set(ByVal Value As Boolean)
            _layandiskon = Value
        End Set
    End Property

    Public Property Cetakan() As String
        Get
            Return _cetakan
        End Get
        Set(ByVal Value As String)
            _cetakan = Value
        End Set
    End Property

    Public Property KdKelasPeriksa() As String
        Get
            Return _kdkelasperiksa
        End Get
        Set(ByVal Value As String)
            _kdkelasperiksa = Value
        End Set
    End Property

    Public Property Aktif() As Boolean
        Get
            Return _aktif
        End Get
        Set(ByVal Value As Boolean)
            _aktif = Value
        End Set
    End Property

    Public Property Tampil() As Boolean
        Get
            Return _tampil
        End Get
        Set(ByVal Value As Boolean)
            _tampil = Value
        End Set
    End Property

    Public Property KdJasa() As String
        Get
            Return _KdJasa
        End Get
        Set(ByVal Value As String)
            _KdJasa = Value
        End Set
    End Property

    Public Property prasyaratpemeriksaandantest() As String
        Get
            Return _prasyaratpemeriksaandantest
        End Get
        Set(ByVal Value As String)
            _prasyaratpemeriksaandantest = Value
        End Set
    End Property

    ''' <summary>
    ''' KdKelompokAktiva wraps _KdKlpAktiva, which SelectOne sets to an empty string when the stored
    ''' value is null.
    ''' </summary>
    Public Property KdKelompokAktiva() As String
        Get
            Return _KdKlpAktiva
        End Get
        Set(ByVal value As String)
            _KdKlpAktiva = value
        End Set
    End Property

    Public Property CommCode() As String
        Get
            Return _CommCode
        End Get
        Set(ByVal value As String)
            _CommCode = value
        End Set
    End Property

    Public Property IsHasilFreeText() As Boolean
        Get
            Return _isHasilFreeText
        End Get
        Set(ByVal value As Boolean)
            _isHasilFreeText = value
        End Set
    End Property
#End Region

End Class
