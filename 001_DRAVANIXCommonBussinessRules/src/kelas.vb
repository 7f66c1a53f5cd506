Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports DRAVANIX.Medinfras.Common
Imports DRAVANIX.Medinfras.Common.Service
Imports DRAVANIX.Medinfras.Common.Audit


''' <summary>
''' Maps one Kelas record to SqlTypes fields and writes it through stored procedures. Insert, Update
''' and Delete all route through one private helper, and SelectAll reads the whole table.
''' </summary>
Public Class Kelas
    Inherits BRInteractionBase

#Region " Data Member "

    ''' <summary>
    ''' Key sent by every write; Delete sends nothing else.
    ''' </summary>
    Private _kdkelas As SqlTypes.SqlString

    Private _nmkelas As SqlTypes.SqlString

    Private _kdkelasrm As SqlTypes.SqlString

    Private _aktif As SqlTypes.SqlBoolean

    ''' <summary>
    ''' SqlTypes fields such as this one start out Null until a setter assigns them, unlike a plain
    ''' numeric field.
    ''' </summary>
    Private _markup As SqlTypes.SqlInt32

    Private _markuplg As SqlTypes.SqlInt32

    Private _serviceMarkup As Decimal

#End Region

#Region " Method Constructor "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only this overload sets the inherited ConnectionString; the parameterless one sets nothing.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        Me.ConnectionString = strConnectionString
    End Sub

#End Region

#Region "Inherited Methods"
    ''' <summary>
    ''' Insert and Update differ only in the procedure name; both send all six fields through
    ''' Execute.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Return Execute("spfm_Kelas_Insert", True)
    End Function

    Public Overrides Function Update() As Boolean
        Return Execute("spfm_Kelas_Update", True)
    End Function

    Public Overrides Function Delete() As Boolean
        Return Execute("spfm_Kelas_Delete", False)
    End Function

    Private Function Execute(ByVal procName As String, ByVal allFields As Boolean) As Boolean
        Dim cmd As New SqlCommand
        cmd.CommandText = procName
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection
        Try
            ' SqlParameter(name, value) infers the database type from each SqlTypes value, for
            ' example SqlString to NVarChar and SqlInt32 to Int.
            cmd.Parameters.Add(New SqlParameter("@kdkelas", _kdkelas))
            If allFields Then
                cmd.Parameters.Add(New SqlParameter("@nmkelas", _nmkelas))
                cmd.Parameters.Add(New SqlParameter("@aktif", _aktif))
                cmd.Parameters.Add(New SqlParameter("@markup", _markup))
                cmd.Parameters.Add(New SqlParameter("@markuplg", _markuplg))
                cmd.Parameters.Add(New SqlParameter("@kdkelasrm", _kdkelasrm))
            End If
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Call ExceptionManager.Publish(ex)
        Finally
            ' Closing in Finally covers both the normal return and the caught exception.
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole result of the select-all procedure in a table named kelas and changes no
    ''' field. On failure it returns Nothing.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmd As New SqlCommand
        cmd.CommandText = "spfm_Kelas_SelectAll"
        cmd.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("kelas")
        Dim adapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try
            _mainConnection.Open()
            adapter.Fill(myData)
            Return myData
        Catch ex As Exception
            Call ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            adapter.Dispose()
        End Try
    End Function

#End Region

#Region " Properties Constructor "

    Public Property KdKelas() As SqlTypes.SqlString
        Get
            Return _kdkelas
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _kdkelas = Value
        End Set
    End Property

    Public Property NmKelas() As SqlTypes.SqlString
        Get
            Return _nmkelas
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _nmkelas = Value
        End Set
    End Property

    Public Property Aktif() As SqlTypes.SqlBoolean
        Get
            Return _aktif
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            _aktif = Value
        End Set
    End Property

    Public Property MarkUp() As SqlTypes.SqlInt32
        Get
            Return _markup
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            _markup = Value
        End Set
    End Property

    Public Property MarkUplg() As SqlTypes.SqlInt32
        Get
            Return _markuplg
        End Get
        Set(ByVal Value As SqlTypes.SqlInt32)
            _markuplg = Value
        End Set
    End Property


    Public Property KdKelasRM() As SqlTypes.SqlString
        Get
            Return _kdkelasrm
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _kdkelasrm = Value
        End Set
    End Property

#End Region

End Class
