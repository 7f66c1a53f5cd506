' Reads, records and deletes error messages kept per module in the database, and publishes any
' failure through ExceptionManager instead of throwing it. Every method builds its own SqlCommand
' on the one connection the instance holds, opens the connection, runs the command, then closes it
' and disposes the command in Finally, so calls on one instance must not overlap. The listing
' query filters by the modul property, while save and delete take the module and date as
' arguments.
Imports DRAVANIX.Common.BussinessRules
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.SqlTypes

Namespace Global.DRAVANIX.Common
Public NotInheritable Class saveerror

    Protected _modul As SqlTypes.SqlString
    Protected _keterangan As SqlTypes.SqlString
    Protected _ndate As SqlTypes.SqlDateTime
    ''' <summary>
    ''' Created once per instance from the configured connection string and shared by every method,
    ''' so a second call made while one is running would find it already open.
    ''' </summary>
    Dim cn As SqlConnection = New SqlConnection(HisConfiguration.ConfigurationConnectionString)

    Public Function selectexceptionmtxbymodul() As DataTable
        Dim _cmd As New SqlCommand
        ' DISTINCT lists each message once for the module, sorted by its text. The filter reads
        ' the modul property, so set it first: an unset value is SqlString.Null, which goes to the
        ' server as NULL, and the equality then matches no rows.
        _cmd.CommandText = "SELECT DISTINCT Keterangan AS [Keterangan Error] FROM ex WHERE modul=@modul ORDER BY keterangan"
        _cmd.CommandType = CommandType.Text
        Dim _dt As New DataTable("selectexceptionmtxbymodul")
        Dim _da As New SqlDataAdapter(_cmd)
        _cmd.Connection = cn
        Try
            _cmd.Parameters.AddWithValue("@modul", _modul)
            cn.Open()
            _da.Fill(_dt)

            Return _dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            cn.Close()
            _cmd.Dispose()
            _da.Dispose()
        End Try
    End Function

    Public Function deleteexceptionmtx(ByVal modul As String, ByVal ndate As DateTime)
        Dim _cmd As New SqlCommand
        _cmd.CommandText = "dbo.spgl_deleteexception"
        _cmd.CommandType = CommandType.StoredProcedure
        _cmd.Connection = cn
        Try
            ' The parameter is Char with size 10, so a module name longer than 10 characters is
            ' cut to 10 before it reaches the procedure.
            _cmd.Parameters.Add(New SqlParameter("@modul", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, modul))
            _cmd.Parameters.Add(New SqlParameter("@ndate", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, ndate))
            cn.Open()
            _cmd.ExecuteNonQuery()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            cn.Close()
            _cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' These arguments shadow the fields of the same name, so the modul, ndate and keterangan
    ''' properties play no part in saving.
    ''' </summary>
    Public Function saveexceptionmtx(ByVal _modul As String, ByVal _ndate As DateTime, ByVal _keterangan As String)
        Dim _cmd As New SqlCommand
        _cmd.CommandText = "dbo.spgl_saveexception"
        _cmd.CommandType = CommandType.StoredProcedure
        _cmd.Connection = cn
        Try
            _cmd.Parameters.Add(New SqlParameter("@modul", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _modul))
            _cmd.Parameters.Add(New SqlParameter("@ndate", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _ndate))
            ' A message longer than 1000 characters is truncated to 1000.
            _cmd.Parameters.Add(New SqlParameter("@keterangan", SqlDbType.Char, 1000, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _keterangan))
            cn.Open()
            _cmd.ExecuteNonQuery()
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            cn.Close()
            _cmd.Dispose()
        End Try
    End Function

#Region "Property Implementations"
    Public Property ndate() As SqlDateTime
        Get
            Return _ndate
        End Get
        Set(ByVal Value As SqlDateTime)
            _ndate = Value
        End Set
    End Property

    Public Property modul() As SqlTypes.SqlString
        Get
            Return _modul
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _modul = Value
        End Set
    End Property

    Public Property keterangan() As SqlTypes.SqlString
        Get
            Return _keterangan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _keterangan = Value
        End Set
    End Property
#End Region
End Class
End Namespace
