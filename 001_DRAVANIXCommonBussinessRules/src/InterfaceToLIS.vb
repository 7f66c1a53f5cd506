Public Class InterfaceToLIS
    Inherits BRInteractionBase
    ''' <summary>
    ''' Test number used by all four Get methods; it is read when the command is built, so it must
    ''' be set before the call.
    ''' </summary>
    Private _testNo As String

    Public Sub New()
        '' Nothing
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Runs lnk_GetInpatientLabTestDetail with the current TestNo. After an error the caller still
    ''' gets the DataTable, often with no rows, so an empty result can mean either no matching test
    ''' or a failure that was published.
    ''' </summary>
    Public Function GetInpatientLabTestDetail() As DataTable
        Dim _command As SqlClient.SqlCommand = New SqlClient.SqlCommand
        With _command
            .CommandText = "lnk_GetInpatientLabTestDetail"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim _dt As New DataTable("TestOrderHd")
        Dim _da As New SqlClient.SqlDataAdapter(_command)
        ' The adapter keeps a reference to this command, so setting the connection after the
        ' adapter is created still takes effect when Fill runs.
        _command.Connection = _mainConnection

        Try
            ' The parameter is VarChar with size 30, so a longer TestNo is cut to 30 characters; a
            ' Nothing TestNo leaves the parameter without a value, which SQL Server treats as not
            ' supplied.
            _command.Parameters.Add(New SqlClient.SqlParameter("@TestNo", SqlDbType.VarChar, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _testNo))
            _mainConnection.Open()
            _da.Fill(_dt)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            ' Close runs even after a failed Open, leaving the shared connection closed for the
            ' next call.
            _mainConnection.Close()
            _command.Dispose()
            _da.Dispose()
        End Try
        Return _dt
    End Function

    ''' <summary>
    ''' Same steps as GetInpatientLabTestDetail, run against lnk_GetOutpatientLabTestDetail.
    ''' </summary>
    Public Function GetOutpatientLabTestDetail() As DataTable
        Dim _command As SqlClient.SqlCommand = New SqlClient.SqlCommand
        With _command
            .CommandText = "lnk_GetOutpatientLabTestDetail"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim _dt As New DataTable("TestOrderHd")
        Dim _da As New SqlClient.SqlDataAdapter(_command)
        _command.Connection = _mainConnection

        Try
            _command.Parameters.Add(New SqlClient.SqlParameter("@TestNo", SqlDbType.VarChar, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _testNo))
            _mainConnection.Open()
            _da.Fill(_dt)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _command.Dispose()
            _da.Dispose()
        End Try
        Return _dt
    End Function

    ''' <summary>
    ''' Same steps as GetInpatientLabTestDetail, run against lnk_GetEmergencyLabTestDetail.
    ''' </summary>
    Public Function GetEmergencyLabTestDetail() As DataTable
        Dim _command As SqlClient.SqlCommand = New SqlClient.SqlCommand
        With _command
            .CommandText = "lnk_GetEmergencyLabTestDetail"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim _dt As New DataTable("TestOrderHd")
        Dim _da As New SqlClient.SqlDataAdapter(_command)
        _command.Connection = _mainConnection

        Try
            _command.Parameters.Add(New SqlClient.SqlParameter("@TestNo", SqlDbType.VarChar, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _testNo))
            _mainConnection.Open()
            _da.Fill(_dt)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _command.Dispose()
            _da.Dispose()
        End Try
        Return _dt
    End Function

    ''' <summary>
    ''' Same steps as GetInpatientLabTestDetail, run against lnk_GetAPSLabTestDetail.
    ''' </summary>
    Public Function GetAPSLabTestDetail() As DataTable
        Dim _command As SqlClient.SqlCommand = New SqlClient.SqlCommand
        With _command
            .CommandText = "lnk_GetAPSLabTestDetail"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim _dt As New DataTable("TestOrderHd")
        Dim _da As New SqlClient.SqlDataAdapter(_command)
        _command.Connection = _mainConnection

        Try
            _command.Parameters.Add(New SqlClient.SqlParameter("@TestNo", SqlDbType.VarChar, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _testNo))
            _mainConnection.Open()
            _da.Fill(_dt)
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _command.Dispose()
            _da.Dispose()
        End Try
        Return _dt
    End Function

    Public Property TestNo() As String
        Get
            Return _testNo
        End Get
        Set(ByVal value As String)
            _testNo = value
        End Set
    End Property

End Class
