' Runs the stored procedure sprm_Get_DynamicPoli with a poli code and a field name, and returns
' its rows in a DataTable named Poliklinik. The method opens _mainConnection only for the fill and
' closes it again in Finally.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Public Class Poliklinik
    Inherits BRInteractionBase

    Public Sub New()

    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    Public Function Get_DynamicPoli(ByVal kdpoli As String, ByVal namafield As String) As DataTable
        Dim _sqlcommand As New SqlCommand
        Dim daPoliklinik As SqlDataAdapter
        Dim _table As New DataTable("Poliklinik")
        With _sqlcommand
            .CommandText = "sprm_Get_DynamicPoli"
            .CommandType = CommandType.StoredProcedure
        End With
        daPoliklinik = New SqlDataAdapter(_sqlcommand)
        _sqlcommand.Connection = _mainConnection

        Try
            _sqlcommand.Parameters.Add(New SqlParameter("@kdpoli", kdpoli))
            _sqlcommand.Parameters.Add(New SqlParameter("@kdfield", namafield))

            _mainConnection.Open()
            daPoliklinik.Fill(_table)
            Get_DynamicPoli = _table
        Catch ex As Exception
            ' Any failure is published here and not rethrown, so the function then returns Nothing
            ' instead of a table.
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _sqlcommand.Dispose()
            daPoliklinik.Dispose()
        End Try
    End Function

End Class
