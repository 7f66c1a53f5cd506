''' <summary>
''' Two data-access classes that run SQL Server stored procedures over the inherited
''' _mainConnection: Medis holds a medical staff record in SqlTypes properties and offers two
''' lookups, while Morfologi keeps three codes and implements insert, update, delete and list
''' operations. Every database method follows the same order: build a stored-procedure command,
''' attach the connection, add parameters, open, execute or fill, then close and dispose in Finally.
''' Exceptions are handed to ExceptionManager.Publish and not rethrown, so callers get Nothing for a
''' DataTable or False for a Boolean when a call fails.
''' </summary>
Public Class Medis
    Inherits BRInteractionBase

#Region "Private Member Variables"

''' <summary>
''' SqlTypes fields can hold database Null as well as a value, and no setter in Medis checks its
''' input, so each property may be Null; neither query method of Medis reads these fields.
''' </summary>
Private _kode As SqlTypes.SqlString
Private _nama As SqlTypes.SqlString
Private _jalan As SqlTypes.SqlString
Private _gang As SqlTypes.SqlString
Private _kota As SqlTypes.SqlString
Private _notelp As SqlTypes.SqlString
Private _nohp As SqlTypes.SqlString
Private _kdpos As SqlTypes.SqlString
Private _kdagama As SqlTypes.SqlString
Private _kdbank As SqlTypes.SqlString
Private _kdpendidikan As SqlTypes.SqlString
Private _kdjenismedis As SqlTypes.SqlString
Private _norekening As SqlTypes.SqlString
Private _dokkdsmf As SqlTypes.SqlString
Private _dokpraktek As SqlTypes.SqlString
Private _doknotelppraktek As SqlTypes.SqlString
Private _dokkdjenis As SqlTypes.SqlString
Private _doklamakonsul As SqlTypes.SqlString
Private _prwkdruang As SqlTypes.SqlString
Private _kdtarifkonsultasi As SqlTypes.SqlString
Private _kdwaktukerja As SqlTypes.SqlString
Private _cabang As SqlTypes.SqlString
Private _kdpoli As SqlTypes.SqlString
''' <summary>
''' SqlInt16 limits the capacity to -32768 through 32767, or Null.
''' </summary>
Private _kapasitaspsn As SqlTypes.SqlInt16
Private _aktif As SqlTypes.SqlBoolean
Private _cuti As SqlTypes.SqlBoolean
Private _rj As SqlTypes.SqlBoolean
Private _ri As SqlTypes.SqlBoolean
Private _dokanestesi As SqlTypes.SqlBoolean
Private _tgllahir As SqlTypes.SqlDateTime

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Stores the string in the inherited ConnectionString property; the parameterless base
    ''' constructor still runs implicitly before this line.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Fills a table from sprm_Dynamic_Get_Medis using a staff code and a field name; the columns
    ''' returned depend entirely on the procedure. On any error the exception is published and the
    ''' function returns Nothing.
    ''' </summary>
    Public Function Get_DynamicMedis(ByVal kdmedis As String, ByVal namafield As String) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "sprm_Dynamic_Get_Medis"
        cmd.CommandType = CommandType.StoredProcedure

        Dim dt As New DataTable("Poliklinik")

        Dim da As SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter(cmd)
        ' The adapter was built around this same command object, so assigning the connection after
        ' creating the adapter still takes effect when Fill runs.
        cmd.Connection = _mainConnection

        Try
            ' These value-only SqlParameter constructors let the parameter type be inferred from
            ' the .NET String arguments.
            cmd.Parameters.Add(New SqlClient.SqlParameter("@kdmedis", kdmedis))
            cmd.Parameters.Add(New SqlClient.SqlParameter("@kdfield", namafield))
            ' Each call opens the connection here and closes it in Finally, so the object holds no
            ' open connection between calls.
            _mainConnection.Open()
            da.Fill(dt)
            ' The Finally block runs after the return value is taken, so the caller receives an
            ' already filled table even though the connection is then closed.
            Return dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Runs sprs_Physician_SelectBySpecialty for one specialty ID and returns the rows in a table
    ''' named after the procedure, or Nothing if an exception was published.
    ''' </summary>
    Public Function GetPhysicianBySpecialty(ByVal _specialtyID As String) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "sprs_Physician_SelectBySpecialty"
        cmd.CommandType = CommandType.StoredProcedure

        Dim _dt As New DataTable("sprs_Physician_SelectBySpecialty")

        Dim _da As SqlClient.SqlDataAdapter
        _da = New SqlClient.SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            ' AddWithValue infers the SQL type from the String argument, like the value-only
            ' constructor used in Get_DynamicMedis.
            cmd.Parameters.AddWithValue("@specialtyID", _specialtyID)
            _mainConnection.Open()
            _da.Fill(_dt)
            Return _dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            _da.Dispose()
        End Try
    End Function

#End Region

#Region "Public Properties"

Public Property Kode() As SqlTypes.SqlString
Get
Return _kode
End Get
Set(ByVal value As SqlTypes.SqlString)
_kode = value
End Set
End Property

Public Property Nama() As SqlTypes.SqlString
Get
Return _nama
End Get
Set(ByVal value As SqlTypes.SqlString)
_nama = value
End Set
End Property

Public Property Jalan() As SqlTypes.SqlString
Get
Return _jalan
End Get
Set(ByVal value As SqlTypes.SqlString)
_jalan = value
End Set
End Property

Public Property Gang() As SqlTypes.SqlString
Get
Return _gang
End Get
Set(ByVal value As SqlTypes.SqlString)
_gang = value
End Set
End Property

Public Property Kota() As SqlTypes.SqlString
Get
Return _kota
End Get
Set(ByVal value As SqlTypes.SqlString)
_kota = value
End Set
End Property

Public Property NoTelp() As SqlTypes.SqlString
Get
Return _notelp
End Get
Set(ByVal value As SqlTypes.SqlString)
_notelp = value
End Set
End Property

Public Property NoHp() As SqlTypes.SqlString
Get
Return _nohp
End Get
Set(ByVal value As SqlTypes.SqlString)
_nohp = value
End Set
End Property

Public Property kdpos() As SqlTypes.SqlString
Get
Return _kdpos
End Get
Set(ByVal value As SqlTypes.SqlString)
_kdpos = value
End Set
End Property

Public Property KdAgama() As SqlTypes.SqlString
Get
Return _kdagama
End Get
Set(ByVal value As SqlTypes.SqlString)
_kdagama = value
End Set
End Property

Public Property KdBank() As SqlTypes.SqlString
Get
Return _kdbank
End Get
Set(ByVal value As SqlTypes.SqlString)
_kdbank = value
End Set
End Property

Public Property KdPendidikan() As SqlTypes.SqlString
Get
Return _kdpendidikan
End Get
Set(ByVal value As SqlTypes.SqlString)
_kdpendidikan = value
End Set
End Property

Public Property KdJenisMedis() As SqlTypes.SqlString
Get
Return _kdjenismedis
End Get
Set(ByVal value As SqlTypes.SqlString)
_kdjenismedis = value
End Set
End Property

Public Property NoRekening() As SqlTypes.SqlString
Get
Return _norekening
End Get
Set(ByVal value As SqlTypes.SqlString)
_norekening = value
End Set
End Property

Public Property DokKdSmf() As SqlTypes.SqlString
Get
Return _dokkdsmf
End Get
Set(ByVal value As SqlTypes.SqlString)
_dokkdsmf = value
End Set
End Property

Public Property DokAnestesi() As SqlTypes.SqlBoolean
Get
Return _dokanestesi
End Get
Set(ByVal value As SqlTypes.SqlBoolean)
_dokanestesi = value
End Set
End Property

Public Property DokPraktek() As SqlTypes.SqlString
Get
Return _dokpraktek
End Get
Set(ByVal value As SqlTypes.SqlString)
_dokpraktek = value
End Set
End Property

Public Property DokNoTelpPraktek() As SqlTypes.SqlString
Get
Return _doknotelppraktek
End Get
Set(ByVal value As SqlTypes.SqlString)
_doknotelppraktek = value
End Set
End Property

Public Property DokKdJenis() As SqlTypes.SqlString
Get
Return _dokkdjenis
End Get
Set(ByVal value As SqlTypes.SqlString)
_dokkdjenis = value
End Set
End Property

Public Property DokLamaKonsul() As SqlTypes.SqlString
Get
Return _doklamakonsul
End Get
Set(ByVal value As SqlTypes.SqlString)
_doklamakonsul = value
End Set
End Property

Public Property PrwKdRuang() As SqlTypes.SqlString
Get
Return _prwkdruang
End Get
Set(ByVal value As SqlTypes.SqlString)
_prwkdruang = value
End Set
End Property

Public Property KdTarifKonsultasi() As SqlTypes.SqlString
Get
Return _kdtarifkonsultasi
End Get
Set(ByVal value As SqlTypes.SqlString)
_kdtarifkonsultasi = value
End Set
End Property

Public Property KdWaktuKerja() As SqlTypes.SqlString
Get
Return _kdwaktukerja
End Get
Set(ByVal value As SqlTypes.SqlString)
_kdwaktukerja = value
End Set
End Property

Public Property Cabang() As SqlTypes.SqlString
Get
Return _cabang
End Get
Set(ByVal value As SqlTypes.SqlString)
_cabang = value
End Set
End Property

Public Property KdPoli() As SqlTypes.SqlString
Get
Return _kdpoli
End Get
Set(ByVal value As SqlTypes.SqlString)
_kdpoli = value
End Set
End Property

Public Property KapasitasPsn() As SqlTypes.SqlInt16
Get
Return _kapasitaspsn
End Get
Set(ByVal value As SqlTypes.SqlInt16)
_kapasitaspsn = value
End Set
End Property

Public Property Aktif() As SqlTypes.SqlBoolean
Get
Return _aktif
End Get
Set(ByVal value As SqlTypes.SqlBoolean)
_aktif = value
End Set
End Property

Public Property Cuti() As SqlTypes.SqlBoolean
Get
Return _cuti
End Get
Set(ByVal value As SqlTypes.SqlBoolean)
_cuti = value
End Set
End Property

Public Property rj() As SqlTypes.SqlBoolean
Get
Return _rj
End Get
Set(ByVal value As SqlTypes.SqlBoolean)
_rj = value
End Set
End Property

Public Property Ri() As SqlTypes.SqlBoolean
Get
Return _ri
End Get
Set(ByVal value As SqlTypes.SqlBoolean)
_ri = value
End Set
End Property

Public Property TglLahir() As SqlTypes.SqlDateTime
Get
Return _tgllahir
End Get
Set(ByVal value As SqlTypes.SqlDateTime)
_tgllahir = value
End Set
End Property

#End Region

End Class

''' <summary>
''' Morfologi's setters reject Null, so any value assigned through a property is non-Null before
''' Insert, Update or Delete sends it.
''' </summary>
Public Class Morfologi
    Inherits BRInteractionBase

#Region "Private Member Variables"

Private _kddiagnosa As SqlTypes.SqlString
Private _kdmorf As SqlTypes.SqlString
Private _nmmorf As SqlTypes.SqlString

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns True once ExecuteNonQuery completes without an exception; the rows-affected count is
    ''' ignored, so True does not prove a row was written.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "sprs_Morfologi_Insert"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            ' Full constructor: Char of length 10, input only, not nullable, precision and scale
            ' 0, no source column, Proposed row version, and the stored SqlString field as the
            ' value; the name field uses length 50.
            cmd.Parameters.Add(New SqlClient.SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            cmd.Parameters.Add(New SqlClient.SqlParameter("@kdmorf", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdmorf))
            cmd.Parameters.Add(New SqlClient.SqlParameter("@nmmorf", SqlDbType.Char, 50, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _nmmorf))
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Sends the same three values as Insert; which row is changed is decided by
    ''' sprs_Morfologi_Update, and True again only means no exception occurred.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "sprs_Morfologi_Update"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add(New SqlClient.SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            cmd.Parameters.Add(New SqlClient.SqlParameter("@kdmorf", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdmorf))
            cmd.Parameters.Add(New SqlClient.SqlParameter("@nmmorf", SqlDbType.Char, 50, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _nmmorf))
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Only the morphology code is sent, so the diagnosis code and name play no part in choosing
    ''' what is deleted.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "sprs_Morfologi_Delete"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add(New SqlClient.SqlParameter("@kdmorf", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdmorf))
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Takes no parameters and returns every row the procedure yields in a table named "morfologi",
    ''' or Nothing after a published error.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "sprs_Morfologi_SelectAll"
        cmd.CommandType = CommandType.StoredProcedure
        Dim dt As New DataTable("morfologi")
        Dim da As SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Same pattern as Get_DynamicMedis but keyed by morphology code; the result table is also
    ''' named "Poliklinik", so code that finds tables by name cannot tell the two results apart.
    ''' </summary>
    Public Function Get_DynamicMorfologi(ByVal kdmorf As String, ByVal namafield As String) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "sprm_Dynamic_Get_Morfologi"
        cmd.CommandType = CommandType.StoredProcedure

        Dim dt As New DataTable("Poliklinik")

        Dim da As SqlClient.SqlDataAdapter
        da = New SqlClient.SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add(New SqlClient.SqlParameter("@kdmorf", kdmorf))
            cmd.Parameters.Add(New SqlClient.SqlParameter("@kdfield", namafield))
            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()

        End Try
    End Function

#End Region

#Region "Public Properties"

Public Property KdDiagnosa() As SqlTypes.SqlString
Get
Return _kddiagnosa
End Get
Set(ByVal value As SqlTypes.SqlString)
' The check comes before the assignment, so a rejected Null leaves the previous value in place; an
' empty string is not Null and passes.
If value.IsNull Then
	Throw New ArgumentOutOfRangeException("KdDiagnosa", "Diagnosa can't be NULL")
End If
_kddiagnosa = value
End Set
End Property

Public Property KdMorf() As SqlTypes.SqlString
Get
Return _kdmorf
End Get
Set(ByVal value As SqlTypes.SqlString)
' Same guard as KdDiagnosa; this code is the only value Delete sends.
If value.IsNull Then
	Throw New ArgumentOutOfRangeException("KdMorf", "Kode Morfologi can't be NULL")
End If
_kdmorf = value
End Set
End Property

Public Property NmMorf() As SqlTypes.SqlString
Get
Return _nmmorf
End Get
Set(ByVal value As SqlTypes.SqlString)
' Same guard; Insert and Update send this value as a 50-character Char parameter.
If value.IsNull Then
	Throw New ArgumentOutOfRangeException("NmMorf", "Nama Morfologi can't be NULL")
End If
_nmmorf = value
End Set
End Property

#End Region

End Class
