' Looks up the initial for a transaction code with a parameterized query on TransactionType. It
' returns the result table and also stores the first row's initial in the TransactionInitial
' property.
Imports System.Data.SqlClient
Imports DRAVANIX.SystemFrameWork
Imports DRAVANIX.Common.TableNames

Public Class TransactionType
    Inherits BRInteractionBase
    Private _transactionInitial As String
    Public Sub New()
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' The code is trimmed before it is sent. A Nothing code or a null TransactionInitial column
    ''' throws inside the Try, so the error is published and Nothing is returned.
    ''' </summary>
    Public Function GetTransactionInitial(ByVal strTransactionCode As String) As DataTable
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "SELECT TransactionInitial FROM TransactionType WHERE TransactionCode=@TransactionCode"
        cmd.CommandType = CommandType.Text

        Dim table As New DataTable("GetTransactionInitial")
        Dim sqlAdapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.AddWithValue("@TransactionCode", strTransactionCode.Trim)
            _mainConnection.Open()
            sqlAdapter.Fill(table)

            ' When no row matches, the property keeps the value it held before this call.
            If table.Rows.Count > 0 Then
                _transactionInitial = CType(table.Rows(0).Item("TransactionInitial"), String)
            End If

            Return table
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlAdapter.Dispose()
        End Try
    End Function

    Public Property TransactionInitial() As String
        Get
            Return _transactionInitial
        End Get

        Set(ByVal Value As String)
            _transactionInitial = Value
        End Set
    End Property
End Class
