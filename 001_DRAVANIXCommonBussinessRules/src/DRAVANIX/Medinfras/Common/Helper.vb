Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Namespace Global.DRAVANIX.Medinfras.Common
    Public NotInheritable Class Helper

        ''' <summary>
        ''' The private constructor leaves only the shared function usable.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' The next transaction number of a transaction code on a date, issued by
        ''' sprs_GenerateTransactionNo on the given connection (opened here when it is closed).
        ''' </summary>
        Public Shared Function GenerateTransactionNo(ByVal cn As SqlConnection, ByVal transactionCode As String, ByVal transactionDate As SqlDateTime) As String
            ' The command gets cn but no transaction. If the caller has a local transaction open
            ' on cn, SqlClient refuses to execute a command that lacks it.
            Dim cmdToExecute As SqlCommand = New SqlCommand("sprs_GenerateTransactionNo", cn)
            cmdToExecute.CommandType = CommandType.StoredProcedure
            ' Size 10 on an input VarChar cuts a longer code down to its first 10 characters.
            cmdToExecute.Parameters.Add(New SqlParameter("@TransactionCode", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, transactionCode))
            cmdToExecute.Parameters.Add(New SqlParameter("@TransactionDate", SqlDbType.DateTime, 8, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, transactionDate))
            ' The connection's state is recorded so that only a connection opened here gets closed
            ' again. A connection the caller had already opened stays open.
            Dim wasClosed As Boolean = cn.State = ConnectionState.Closed
            Try
                If wasClosed Then cn.Open()
                ' A NULL in the first column makes CStr throw InvalidCastException. No row at all
                ' gives Nothing.
                Return CStr(cmdToExecute.ExecuteScalar())
            Finally
                If wasClosed Then cn.Close()
                cmdToExecute.Dispose()
            End Try
        End Function

    End Class
End Namespace
