Imports DRAVANIX.Common.BussinessRules
Imports System.Data.SqlClient

Namespace Global.DRAVANIX.Common
    ''' <summary>Reads one setting (column nilai) of the setvar table by its code and application.</summary>
    Public Class SetVar
        Inherits BRInteractionBase

        ''' <summary>Returns the trimmed value, or "" when the setting is absent.</summary>
        Public Function GetValue(ByVal kode As String, ByVal app As String) As String
            Dim cmdToExecute As SqlCommand = New SqlCommand
            cmdToExecute.CommandText = "SELECT nilai FROM setvar WHERE kode = @kode AND app = @app"
            cmdToExecute.CommandType = CommandType.Text
            cmdToExecute.Connection = _mainConnection
            Try
                cmdToExecute.Parameters.AddWithValue("@kode", kode)
                cmdToExecute.Parameters.AddWithValue("@app", app)
                _mainConnection.Open()
                Return ProcessNull.GetString(cmdToExecute.ExecuteScalar()).Trim()
            Catch ex As Exception
                ExceptionManager.Publish(ex)
            Finally
                _mainConnection.Close()
                cmdToExecute.Dispose()
            End Try
            Return ""
        End Function

    End Class
End Namespace
