' Reads physician schedule rows through four stored procedures on the inherited _mainConnection,
' and each one returns a newly filled DataTable. Every query builds its own command and adapter,
' opens the connection, fills the table, then closes the connection and disposes both objects in
' Finally, so no connection stays open between calls. Failures are published through
' ExceptionManager and swallowed. Callers get Nothing instead of an exception and must check for
' it before using the result.
Imports DRAVANIX.Medinfras.Common
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Public Class PhysicianSchedule
    Inherits BRInteractionBase

    Public Sub New()
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ' Sets the inherited ConnectionString; with the parameterless constructor the caller must
        ' assign it before running a query.
        ConnectionString = strConnectionString
    End Sub

    Public Overrides Function SelectAll() As System.Data.DataTable
        Dim retval As DataTable
        Dim sqlCommand As New SqlClient.SqlCommand
        With sqlCommand
            .CommandText = "physicianSchedule_selectAll"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim dtbData As New DataTable("physicianSchedule_selectAll")
        Dim adapter As New SqlClient.SqlDataAdapter(sqlCommand)
        sqlCommand.Connection = _mainConnection

        ' Open is inside Try so that a failed open is published like any other error; Close in
        ' Finally still runs, and closing a connection that never opened does nothing.
        Try
            _mainConnection.Open()
            adapter.Fill(dtbData)
            retval = dtbData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCommand.Dispose()
            adapter.Dispose()
        End Try

        ' retval is assigned only after Fill succeeds, so it is Nothing whenever any step in Try
        ' threw. A query that matches no rows still returns an empty, non-null table.
        Return retval
    End Function

    Public Function SelectAllActive() As DataTable
        Dim retval As DataTable
        Dim sqlCommand As New SqlClient.SqlCommand
        With sqlCommand
            .CommandText = "physicianSchedule_selectAll_active"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim dtbData As New DataTable("physicianSchedule_selectAll_active")
        Dim adapter As New SqlClient.SqlDataAdapter(sqlCommand)
        sqlCommand.Connection = _mainConnection

        Try
            _mainConnection.Open()
            adapter.Fill(dtbData)
            retval = dtbData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCommand.Dispose()
            adapter.Dispose()
        End Try

        Return retval
    End Function

    Public Function SelectByPhysicianID(ByVal _physicianID As String) As DataTable
        Dim retval As DataTable

        Dim sqlCommand As New SqlClient.SqlCommand
        With sqlCommand
            .CommandText = "sprs_physicianSchedule"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim dtbData As New DataTable("sprs_physicianSchedule")
        Dim adapter As New SqlClient.SqlDataAdapter(sqlCommand)
        sqlCommand.Connection = _mainConnection

        Try
            ' The parameter is added inside Try, so a failure here is published too. AddWithValue
            ' infers the SQL type from the String argument, so the ID reaches the procedure as
            ' Unicode text.
            sqlCommand.Parameters.AddWithValue("@physicianID", _physicianID)
            _mainConnection.Open()
            adapter.Fill(dtbData)
            retval = dtbData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCommand.Dispose()
            adapter.Dispose()
        End Try

        Return retval
    End Function

    Public Function SelectByPhysicianIDBySpecialty(ByVal _specialtyID As String) As DataTable
        Dim retval As DataTable

        Dim sqlCommand As New SqlClient.SqlCommand
        With sqlCommand
            .CommandText = "sprs_physicianScheduleBySpecialty"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim dtbData As New DataTable("sprs_physicianScheduleBySpecialty")
        Dim adapter As New SqlClient.SqlDataAdapter(sqlCommand)
        sqlCommand.Connection = _mainConnection

        Try
            ' Only @specialtyID is sent. As in the other queries, the result table is named after
            ' the procedure.
            sqlCommand.Parameters.AddWithValue("@specialtyID", _specialtyID)
            _mainConnection.Open()
            adapter.Fill(dtbData)
            retval = dtbData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCommand.Dispose()
            adapter.Dispose()
        End Try

        Return retval
    End Function

    Private _physicianID As String
    Public Property PhysicianID() As String
        Get
            Return _physicianID
        End Get
        Set(ByVal value As String)
            _physicianID = value
        End Set
    End Property
End Class
