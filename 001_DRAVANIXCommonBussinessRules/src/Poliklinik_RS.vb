' Holds one Poliklinik record in SqlTypes fields and moves it to and from SQL Server through
' stored procedures. Callers set the properties first and then call Insert, Update or Delete,
' which copy the fields into command parameters. SelectAll needs no input, while SelectByKdDokter
' and SelectByNotMatriksKdPoli read only KdDokter. Each method opens _mainConnection for one call
' and closes it in Finally, so no connection stays open between calls. Errors go to
' ExceptionManager.Publish and are not rethrown, so a failure shows up only as a False or Nothing
' result.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Public Class Poliklinik_RS
    Inherits BRInteractionBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' These are SqlBoolean flags. A field that is never set keeps the default Null value, which
    ''' Insert and Update send to the procedure as a database null, not as False.
    ''' </summary>
    Private _adm, _aktif, _jasaotomatis, _otomatistutup, _locklokasifm, _locklokasilg As SqlBoolean
    ''' <summary>
    ''' These are SqlString columns, and _kdpoli is also the key that Delete sends. Unset members
    ''' stay Null rather than empty and reach the procedures as database nulls.
    ''' </summary>
    Private _kdGudang, _updater, _kdLokasi, _kdpmedis_ri, _nmpoli, _kdpoli, _kdjnspoli, _lantai As SqlString
    Private _kdgudanglg, _kdlokasilg As SqlString
    ''' <summary>
    ''' Only SelectByKdDokter and SelectByNotMatriksKdPoli read this field. Insert and Update do not
    ''' pass it.
    ''' </summary>
    Private _kdDokter As SqlString
    Private _kdjasapagi As SqlString
    Private _kdjasasore As SqlString
    Private _kdjasamalam As SqlString
    Private _kdlayanadm As SqlString
    Private _KdGroupPoli As SqlString
    Private _lupdate As SqlDateTime
#End Region

    Public Sub New()

    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Sends twenty fields to sprs_Poliklinik_Insert and returns True once ExecuteNonQuery
    ''' finishes. On any exception the error is published and the function falls through to its
    ''' default value, False. The affected row count is not checked, so True means only that the
    ''' procedure ran without raising an error.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim _sqlcommand As New SqlCommand
        With _sqlcommand
            .CommandText = "dbo.[sprs_Poliklinik_Insert]"
            .CommandType = CommandType.StoredProcedure
        End With
        _sqlcommand.Connection = _mainConnection
        Try
            ' Each SqlParameter takes its database type from the SqlTypes value, so a Null field
            ' arrives as a database null. The names must match the procedure's parameters, and
            ' this list matches the one in Update one for one.
            _sqlcommand.Parameters.Add(New SqlParameter("@skdpoli", _kdpoli))
            _sqlcommand.Parameters.Add(New SqlParameter("@snmpoli", _nmpoli))
            _sqlcommand.Parameters.Add(New SqlParameter("@slantai", _lantai))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdjnspoli", _kdjnspoli))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdpmedis_ri", _kdpmedis_ri))
            _sqlcommand.Parameters.Add(New SqlParameter("@badm", _adm))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdGudang", _kdGudang))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdLokasi", _kdLokasi))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdGudangLg", _kdgudanglg))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdLokasiLg", _kdlokasilg))
            _sqlcommand.Parameters.Add(New SqlParameter("@dalupdate", _lupdate))
            _sqlcommand.Parameters.Add(New SqlParameter("@supdater", _updater))
            _sqlcommand.Parameters.Add(New SqlParameter("@baktif", _aktif))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdjasapagi", _kdjasapagi))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdjasasore", _kdjasasore))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdjasamalam", _kdjasamalam))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdlayanadm", _kdlayanadm))
            _sqlcommand.Parameters.Add(New SqlParameter("@bjasaotomatis", _jasaotomatis))
            _sqlcommand.Parameters.Add(New SqlParameter("@botomatistutup", _otomatistutup))
            _sqlcommand.Parameters.Add(New SqlParameter("@KdGroupPoli", _KdGroupPoli))

            ' The connection is opened just before execution so it is held only for this call.
            ' Finally closes it even when Open or the command throws.
            _mainConnection.Open()
            _sqlcommand.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _sqlcommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sends the same twenty parameters as Insert, this time to sprs_Poliklinik_Update. True means
    ''' the call raised no error, not that a row changed, because the affected count is ignored.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim _sqlcommand As New SqlCommand
        With _sqlcommand
            .CommandText = "dbo.[sprs_Poliklinik_Update]"
            .CommandType = CommandType.StoredProcedure
        End With
        _sqlcommand.Connection = _mainConnection
        Try
            _sqlcommand.Parameters.Add(New SqlParameter("@skdpoli", _kdpoli))
            _sqlcommand.Parameters.Add(New SqlParameter("@snmpoli", _nmpoli))
            _sqlcommand.Parameters.Add(New SqlParameter("@slantai", _lantai))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdjnspoli", _kdjnspoli))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdpmedis_ri", _kdpmedis_ri))
            _sqlcommand.Parameters.Add(New SqlParameter("@badm", _adm))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdGudang", _kdGudang))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdLokasi", _kdLokasi))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdGudangLg", _kdgudanglg))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdLokasiLg", _kdlokasilg))
            _sqlcommand.Parameters.Add(New SqlParameter("@dalupdate", _lupdate))
            _sqlcommand.Parameters.Add(New SqlParameter("@supdater", _updater))
            _sqlcommand.Parameters.Add(New SqlParameter("@baktif", _aktif))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdjasapagi", _kdjasapagi))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdjasasore", _kdjasasore))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdjasamalam", _kdjasamalam))
            _sqlcommand.Parameters.Add(New SqlParameter("@skdlayanadm", _kdlayanadm))
            _sqlcommand.Parameters.Add(New SqlParameter("@bjasaotomatis", _jasaotomatis))
            _sqlcommand.Parameters.Add(New SqlParameter("@botomatistutup", _otomatistutup))
            _sqlcommand.Parameters.Add(New SqlParameter("@KdGroupPoli", _KdGroupPoli))

            _mainConnection.Open()
            _sqlcommand.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _sqlcommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Deletes by key only. Just Kdpoli is sent, so the other fields need not be set. Returns False
    ''' after publishing any error.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim _sqlcommand As New SqlCommand
        With _sqlcommand
            .CommandText = "dbo.[sprs_Poliklinik_Delete]"
            .CommandType = CommandType.StoredProcedure
        End With
        _sqlcommand.Connection = _mainConnection
        Try
            ' Unlike in Insert and Update, this parameter is typed explicitly as Char of size 10.
            ' The source-column and DataRowVersion arguments matter only when an adapter maps
            ' rows, so here only the value _kdpoli is used.
            _sqlcommand.Parameters.Add(New SqlParameter("@skdpoli", SqlDbType.Char, _
                                       10, ParameterDirection.Input, False, _
                                       0, 0, "", DataRowVersion.Proposed, _kdpoli))
            _mainConnection.Open()
            ' ExecuteNonQuery's row count is ignored, so a key that matches no row still yields
            ' True.
            _sqlcommand.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _sqlcommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fills a table named rj_poliklinik from sprs_Poliklinik_SelectAll with no parameters. On
    ''' error it returns Nothing, so callers must check the result before reading Rows.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim _sqlcommand As New SqlCommand
        Dim daPoliklinik As SqlDataAdapter
        Dim TbPoliklinik As New DataTable("rj_poliklinik")
        With _sqlcommand
            .CommandText = "dbo.[sprs_Poliklinik_SelectAll]"
            .CommandType = CommandType.StoredProcedure
        End With
        daPoliklinik = New SqlDataAdapter(_sqlcommand)
        _sqlcommand.Connection = _mainConnection

        Try

            ' Fill leaves an already open connection open, so this explicit Open is matched by the
            ' Close in Finally.
            _mainConnection.Open()
            daPoliklinik.Fill(TbPoliklinik)
            SelectAll = TbPoliklinik

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _sqlcommand.Dispose()
            daPoliklinik.Dispose()
        End Try
    End Function

    Public Function SelectByKdDokter() As DataTable
        Dim _sqlcommand As New SqlCommand
        Dim daMatriks As SqlDataAdapter
        Dim TbPoliklinik As New DataTable("Matriks")
        With _sqlcommand
            .CommandText = "sprj_matrikspoliklinik_SelectBykdDokter"
            .CommandType = CommandType.StoredProcedure
        End With
        daMatriks = New SqlDataAdapter(_sqlcommand)
        _sqlcommand.Connection = _mainConnection

        Try
            _sqlcommand.Parameters.Add(New SqlParameter("@kdDokter", SqlDbType.Char, _
                                        10, ParameterDirection.Input, False, _
                                        0, 0, "", DataRowVersion.Proposed, _kdDokter))
            _mainConnection.Open()
            daMatriks.Fill(TbPoliklinik)
            SelectByKdDokter = TbPoliklinik


        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _sqlcommand.Dispose()
            daMatriks.Dispose()
        End Try
    End Function

    Public Function SelectByNotMatriksKdPoli() As DataTable
        Dim _sqlcommand As New SqlCommand
        Dim daMatriks As SqlDataAdapter
        Dim TbPoliklinik As New DataTable("Matriks")
        With _sqlcommand
            .CommandText = "sprj_poliklinik_SelectByNotMatriksKdPoli"
            .CommandType = CommandType.StoredProcedure
        End With
        daMatriks = New SqlDataAdapter(_sqlcommand)
        _sqlcommand.Connection = _mainConnection

        Try
            _sqlcommand.Parameters.Add(New SqlParameter("@kdDokter", SqlDbType.Char, _
                                        10, ParameterDirection.Input, False, _
                                        0, 0, "", DataRowVersion.Proposed, _kdDokter))
            _mainConnection.Open()
            daMatriks.Fill(TbPoliklinik)
            SelectByNotMatriksKdPoli = TbPoliklinik

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _sqlcommand.Dispose()
            daMatriks.Dispose()
        End Try
    End Function

#Region " Class Property Declarations "
    ''' <summary>
    ''' The properties below are plain wrappers over the private fields, with no validation. They
    ''' are the only way a caller loads the values the command methods send, so they must be set
    ''' before Insert, Update, Delete or the select methods are called.
    ''' </summary>
    Public Property Kdpoli() As SqlString
        Get
            Return _kdpoli
        End Get
        Set(ByVal Value As SqlString)
            _kdpoli = Value
        End Set
    End Property

    Public Property KdDokter() As SqlString
        Get
            Return _kdDokter
        End Get
        Set(ByVal Value As SqlString)
            _kdDokter = Value
        End Set
    End Property



    Public Property Nmpoli() As SqlString
        Get
            Return _nmpoli
        End Get
        Set(ByVal Value As SqlString)
            _nmpoli = Value
        End Set
    End Property

    Public Property Lantai() As SqlString
        Get
            Return _lantai
        End Get
        Set(ByVal Value As SqlString)
            _lantai = Value
        End Set
    End Property

    Public Property Kdjnspoli() As SqlString
        Get
            Return _kdjnspoli
        End Get
        Set(ByVal Value As SqlString)
            _kdjnspoli = Value
        End Set
    End Property

    Public Property Kdpmedis_ri() As SqlString
        Get
            Return _kdpmedis_ri
        End Get
        Set(ByVal Value As SqlString)
            _kdpmedis_ri = Value
        End Set
    End Property

    Public Property Adm() As SqlBoolean
        Get
            Return _adm
        End Get
        Set(ByVal Value As SqlBoolean)
            _adm = Value
        End Set
    End Property

    Public Property JasaOtomatis() As SqlBoolean
        Get
            Return _jasaotomatis
        End Get
        Set(ByVal Value As SqlBoolean)
            _jasaotomatis = Value
        End Set
    End Property

    Public Property KdGudang() As SqlString
        Get
            Return _kdGudang
        End Get
        Set(ByVal Value As SqlString)
            _kdGudang = Value
        End Set
    End Property

    Public Property KdLokasi() As SqlString
        Get
            Return _kdLokasi
        End Get
        Set(ByVal Value As SqlString)
            _kdLokasi = Value
        End Set
    End Property

    Public Property KdGudangLg() As SqlString
        Get
            Return _kdgudanglg
        End Get
        Set(ByVal Value As SqlString)
            _kdgudanglg = Value
        End Set
    End Property

    Public Property KdLokasiLg() As SqlString
        Get
            Return _kdlokasilg
        End Get
        Set(ByVal Value As SqlString)
            _kdlokasilg = Value
        End Set
    End Property

    Public Property KdJasaPagi() As SqlString
        Get
            Return _kdjasapagi
        End Get
        Set(ByVal Value As SqlString)
            _kdjasapagi = Value
        End Set
    End Property

    Public Property KdJasaSore() As SqlString
        Get
            Return _kdjasasore
        End Get
        Set(ByVal Value As SqlString)
            _kdjasasore = Value
        End Set
    End Property

    Public Property KdJasaMalam() As SqlString
        Get
            Return _kdjasamalam
        End Get
        Set(ByVal Value As SqlString)
            _kdjasamalam = Value
        End Set
    End Property

    Public Property KdLayanAdm() As SqlString
        Get
            Return _kdlayanadm
        End Get
        Set(ByVal Value As SqlString)
            _kdlayanadm = Value
        End Set
    End Property

    ''' <summary>
    ''' SqlDateTime accepts only its own date range, so assigning a Date outside that range throws
    ''' at assignment, before any command runs.
    ''' </summary>
    Public Property Lupdate() As SqlDateTime
        Get
            Return _lupdate
        End Get
        Set(ByVal Value As SqlDateTime)
            _lupdate = Value
        End Set
    End Property

    Public Property Updater() As SqlString
        Get
            Return _updater
        End Get
        Set(ByVal Value As SqlString)
            _updater = Value
        End Set
    End Property

    Public Property Aktif() As SqlBoolean
        Get
            Return _aktif
        End Get
        Set(ByVal Value As SqlBoolean)
            _aktif = Value
        End Set
    End Property

    Public Property OtomatisTutup() As SqlBoolean
        Get
            Return _otomatistutup
        End Get
        Set(ByVal Value As SqlBoolean)
            _otomatistutup = Value
        End Set
    End Property

    Public Property LockLokasiFm() As SqlBoolean
        Get
            Return _locklokasifm
        End Get
        Set(ByVal Value As SqlBoolean)
            _locklokasifm = Value
        End Set
    End Property

    Public Property LockLokasiLg() As SqlBoolean
        Get
            Return _locklokasilg
        End Get
        Set(ByVal Value As SqlBoolean)
            _locklokasilg = Value
        End Set
    End Property

    Public Property KdGroupPoli() As SqlString
        Get
            Return _KdGroupPoli
        End Get
        Set(ByVal Value As SqlString)
            _KdGroupPoli = Value
        End Set
    End Property

#End Region

End Class
