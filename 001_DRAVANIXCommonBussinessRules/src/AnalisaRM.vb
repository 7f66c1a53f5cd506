' Maintains pairs of _kdanalisa and _kddetil through stored procedures. Insert adds one pair,
' Delete removes one pair, DeleteByKdAnalisa works from _kdanalisa alone, and two select methods
' read tables filtered by _kdanalisa. The caller sets the properties before calling a method. Each
' method builds one command on _mainConnection, opens the connection, runs the command and closes
' the connection in Finally. Exceptions are passed to ExceptionManager.Publish and not rethrown,
' so the Boolean methods give False and the table methods give Nothing.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Public Class AnalisaRM
    Inherits BRInteractionBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' Both fields stay null until they are set through their properties; a null value is sent to
    ''' the procedure as a database NULL.
    ''' </summary>
    Private _kdanalisa, _kddetil As SqlString
#End Region

    Public Sub New()
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        Me.ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Both fields should be set first. True is returned as soon as the procedure runs without
    ''' throwing, even if no row was written.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_analisarm_Insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        'Exec spri_analisarm_Insert @kdanalisa, @kddetil
        Try
            ' Create Parameters 
            cmdToExecute.Parameters.Add(New SqlParameter("@kdanalisa", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._kdanalisa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddetil", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._kddetil))

            'Open Connection.
            _mainConnection.Open()
            ' Execute query.
            cmdToExecute.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            ' some error occured. Publish it.
            ExceptionManager.Publish(ex)
        Finally
            ' Close connection.
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Targets one pair by passing both fields, whereas DeleteByKdAnalisa passes only _kdanalisa.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_analisarm_DeleteByKdanalisarmKddetil"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        'Exec spri_analisarm_DeleteByKdanalisarmKddetil @kdanalisa, @kddetil
        Try
            ' Create Parameters 
            cmdToExecute.Parameters.Add(New SqlParameter("@kdanalisa", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._kdanalisa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddetil", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._kddetil))

            'Open Connection.
            _mainConnection.Open()
            ' Execute query.
            cmdToExecute.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            ' some error occured. Publish it.
            ExceptionManager.Publish(ex)
        Finally
            ' Close connection.
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sends only _kdanalisa, so _kddetil may be left unset for this call. The affected row count
    ''' is not checked.
    ''' </summary>
    Public Function DeleteByKdAnalisa() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_analisarm_DeleteByKdanalisa"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        'Exec spri_analisarm_DeleteByKdanalisa @kdanalisa
        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdanalisa", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._kdanalisa))

            'Open Connection.
            _mainConnection.Open()
            ' Execute query.
            cmdToExecute.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            ' some error occured. Publish it.
            ExceptionManager.Publish(ex)
        Finally
            ' Close connection.
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns, in a table named ri_AnalisaRM, the rows that spri_analisarm_SelectByKdAnalisa gives
    ''' for _kdanalisa.
    ''' </summary>
    Public Function SelectByKdAnalisa() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_analisarm_SelectByKdAnalisa"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        ' Create Instance of DataTable and Adapter Object
        Dim dt As DataTable = New DataTable("ri_AnalisaRM")
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        'Exec spri_analisarm_SelectByKdAnalisa @kdanalisa
        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdanalisa", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._kdanalisa))

            ' Open connection.
            _mainConnection.Open()

            ' Execute query.
            adapter.Fill(dt)
            ' The result is set by assigning to the function name. If Fill throws, this line is
            ' skipped and the function returns Nothing.
            SelectByKdAnalisa = dt

        Catch ex As Exception
            ' some error occured. Publish it.
            ExceptionManager.Publish(ex)
        Finally
            ' Runs even after a failed Fill, so _mainConnection is closed again before the next
            ' call on this object opens it.
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Calls spri_analisarm_SelectNotInAnalisaRM with _kdanalisa and returns its rows. The table is
    ''' also named ri_AnalisaRM, so results from both select methods share one TableName.
    ''' </summary>
    Public Function SelectNotInAnalisaRM() As System.Data.DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_analisarm_SelectNotInAnalisaRM"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        ' Create Instance of DataTable and Adapter Object
        Dim dt As DataTable = New DataTable("ri_AnalisaRM")
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdanalisa", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._kdanalisa))

            ' Open connection.
            _mainConnection.Open()

            ' Execute query.
            adapter.Fill(dt)

            ' As in SelectByKdAnalisa, an exception in Fill skips this assignment, and the caller
            ' receives Nothing.
            SelectNotInAnalisaRM = dt
        Catch ex As Exception
            ' some error occured. Publish it.
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
    End Function

#Region " Class Property Declarations "
    ''' <summary>
    ''' The setter rejects null with ArgumentOutOfRangeException. Every method here sends
    ''' _kdanalisa, so it must be set before any call.
    ''' </summary>
    Public Property KdAnalisa() As SqlString
        Get
            Return Me._kdanalisa
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdAnalisa", "KdAnalisa Can't be Null")
            Else
                Me._kdanalisa = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only Insert and Delete send _kddetil; the setter rejects null in the same way.
    ''' </summary>
    Public Property KdDetil() As SqlString
        Get
            Return Me._kddetil
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdDetil", "KdDetil Can't be Null")
            Else
                Me._kddetil = Value
            End If
        End Set
    End Property

#End Region

End Class
