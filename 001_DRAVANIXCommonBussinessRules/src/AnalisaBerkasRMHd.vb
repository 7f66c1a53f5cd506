' Reads and writes header rows keyed by _noreg through stored procedures; Delete and UpdateByNoReg
' also handle the detail rows under that header. Insert, Update and SelectAll each run one command
' on _mainConnection, which they open and close within the call, using values the caller has put
' into the fields through the properties. Delete and UpdateByNoReg open their own connection from
' HisConfiguration.ConnectionString and wrap the header and detail commands in one SqlTransaction,
' so either all of their writes are kept or none are. An exception inside a Try block is passed to
' ExceptionManager.Publish and not rethrown, so the Boolean methods then end without a Return and
' give False.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Public Class AnalisaBerkasRMHd
    Inherits BRInteractionBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' These fields start as SqlString.Null and SqlDateTime.Null, and the setters refuse null, so a
    ''' field is null only if it was never set; a null field reaches the procedure as a database
    ''' NULL.
    ''' </summary>
    Private _noreg, _kdanalisa, _usrupdate As SqlString
    Private _tglupdate, _tglTerima As SqlDateTime
#End Region

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Delete and UpdateByNoReg do not use this value; they read HisConfiguration.ConnectionString
    ''' instead.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        Me.ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Sends _noreg, _kdanalisa, _tglTerima and _usrupdate to spri_hdanalisarm_Insert; _tglupdate
    ''' is not passed. All four fields should be set through their properties first, or NULLs are
    ''' sent.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_hdanalisarm_Insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        'Exec spri_hdanalisarm_Insert @noreg, @kdanalisa, @tglterima, @usrupdate

        Try
            ' Create Parameters 
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._noreg))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdanalisa", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._kdanalisa))
            ' SQL Server datetime takes 8 bytes and has precision 23 with 3 fractional digits,
            ' which is why the size, precision and scale are given this way.
            cmdToExecute.Parameters.Add(New SqlParameter("@tglterima", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(23, Byte), CType(3, Byte), "", DataRowVersion.Proposed, Me._tglTerima))
            cmdToExecute.Parameters.Add(New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._usrupdate))

            'Open Connection.
            _mainConnection.Open()
            ' Execute query.
            cmdToExecute.ExecuteNonQuery()

            ' Returning here still runs the Finally block, so the connection is closed and the
            ' command disposed before the caller receives True.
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
    ''' Update takes the same four parameters as Insert. The row count from ExecuteNonQuery is
    ''' discarded, so True only means that the call did not throw, not that a row changed.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_hdanalisarm_Update"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        'Exec spri_hdanalisarm_Update
        '@noreg, 
        '@kdanalisa,
        '@tglterima,
        '@usrupdate

        Try
            ' Create Parameters 
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._noreg))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdanalisa", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._kdanalisa))
            cmdToExecute.Parameters.Add(New SqlParameter("@tglterima", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(23, Byte), CType(3, Byte), "", DataRowVersion.Proposed, Me._tglTerima))
            cmdToExecute.Parameters.Add(New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._usrupdate))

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
    ''' Deletes the header for _noreg with spri_hdanalisarm_Delete and then its detail rows with
    ''' spri_dtanalisarm_DeleteByNoReg, using a new connection and one transaction. If either
    ''' command throws, Rollback undoes both, the error is published and False is returned.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cn As New SqlConnection(HisConfiguration.ConnectionString)
        Dim cmdToExecuteHD As SqlCommand = New SqlCommand
        cmdToExecuteHD.CommandText = "spri_hdanalisarm_Delete"
        cmdToExecuteHD.CommandType = CommandType.StoredProcedure

        Dim cmdToExecuteDT As SqlCommand = New SqlCommand
        cmdToExecuteDT.CommandText = "spri_dtanalisarm_DeleteByNoReg"
        cmdToExecuteDT.CommandType = CommandType.StoredProcedure

        ' Open and BeginTransaction come before the Try, so a failure to connect reaches the
        ' caller as an exception and is not published.
        cn.Open()
        Dim trans As SqlTransaction = cn.BeginTransaction

        cmdToExecuteHD.Connection = cn
        cmdToExecuteDT.Connection = cn
        ' SqlClient rejects a command on a connection that has a pending transaction unless its
        ' Transaction property is set, so both commands need both assignments.
        cmdToExecuteHD.Transaction = trans
        cmdToExecuteDT.Transaction = trans

        'Exec spri_hdanalisarm_Delete
        '@noreg 

        Try
            ' Create Parameters 
            cmdToExecuteHD.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._noreg))
            cmdToExecuteDT.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, Me._noreg))

            ' The header is removed before the details. If the detail delete then fails, the
            ' Rollback also restores the header.
            cmdToExecuteHD.ExecuteNonQuery()
            cmdToExecuteDT.ExecuteNonQuery()

            trans.Commit()
            Return True

        Catch ex As Exception
            trans.Rollback()
            ExceptionManager.Publish(ex)
        Finally
            ' This runs whether the work was committed or rolled back, so cn is always closed
            ' here.
            trans.Dispose()
            cn.Close()
            cmdToExecuteHD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Saves one header from the arguments, not from the fields, and inserts one detail row per row
    ''' of dt, all in one transaction. When fnotnew is True it calls spri_hdanalisarm_Update; when
    ''' it is False it calls spri_hdanalisarm_Insert. Example: with fnotnew False and three rows in
    ''' dt, there is one header insert and three spri_dtanalisarm_Insert calls. If the third call
    ''' throws, Rollback discards all four writes and False is returned. With an empty dt, only the
    ''' header is written and committed.
    ''' </summary>
    Public Function UpdateByNoReg(ByVal dt As DataTable, ByVal noreg As String, _
                                  ByVal kdanalisa As String, ByVal tglTerima As Date, _
                                  ByVal fnotnew As Boolean, _
                                  ByVal user As String) As Boolean
        Dim cn As New SqlConnection(HisConfiguration.ConnectionString)
        Dim cmdToExecuteHD As SqlCommand = New SqlCommand

        If fnotnew Then
            cmdToExecuteHD.CommandText = "spri_hdanalisarm_Update"
        Else
            cmdToExecuteHD.CommandText = "spri_hdanalisarm_Insert"
        End If

        cmdToExecuteHD.CommandType = CommandType.StoredProcedure

        cn.Open()
        Dim trans As SqlTransaction = cn.BeginTransaction

        cmdToExecuteHD.Connection = cn
        cmdToExecuteHD.Transaction = trans

        ' Create Parameters 
        cmdToExecuteHD.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, New SqlString(noreg)))
        cmdToExecuteHD.Parameters.Add(New SqlParameter("@kdanalisa", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, New SqlString(kdanalisa)))
        cmdToExecuteHD.Parameters.Add(New SqlParameter("@tglterima", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(23, Byte), CType(3, Byte), "", DataRowVersion.Proposed, tglTerima))
        cmdToExecuteHD.Parameters.Add(New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, New SqlString(user)))

        Try
            Dim dr As DataRow
            cmdToExecuteHD.ExecuteNonQuery()

            ' dt must have the columns kddetil, ada, terisi and keterangan. A missing column
            ' throws, and a DBNull in any of them makes CStr or CBool throw; either case rolls
            ' back the whole save, header included.
            For Each dr In dt.Rows
                Dim cmdToExecuteDT As SqlCommand = New SqlCommand
                cmdToExecuteDT.CommandText = "spri_dtanalisarm_Insert"
                cmdToExecuteDT.CommandType = CommandType.StoredProcedure

                'Create Parameters
                cmdToExecuteDT.Connection = cn
                ' Each new per-row command has to be bound to cn and trans, or it would not join
                ' the transaction.
                cmdToExecuteDT.Transaction = trans

                cmdToExecuteDT.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, New SqlString(noreg)))
                cmdToExecuteDT.Parameters.Add(New SqlParameter("@kddetil", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, CStr(dr.Item("kddetil"))))
                cmdToExecuteDT.Parameters.Add(New SqlParameter("@ada", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, CBool(dr.Item("ada"))))
                cmdToExecuteDT.Parameters.Add(New SqlParameter("@terisi", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, CBool(dr.Item("terisi"))))
                cmdToExecuteDT.Parameters.Add(New SqlParameter("@keterangan", SqlDbType.VarChar, 150, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, CStr(dr.Item("keterangan"))))
                cmdToExecuteDT.Parameters.Add(New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, New SqlString(user)))

                cmdToExecuteDT.ExecuteNonQuery()
                cmdToExecuteDT.Dispose()
                cmdToExecuteDT = Nothing
            Next

            ' Commit is reached only after the header and every detail row have executed without
            ' an exception.
            trans.Commit()
            Return True

        Catch ex As Exception
            trans.Rollback()
            ExceptionManager.Publish(ex)
        Finally
            trans.Dispose()
            cn.Close()
            cmdToExecuteHD.Dispose()
        End Try
    End Function


#Region " Class Property Declarations "
    ''' <summary>
    ''' Each setter throws ArgumentOutOfRangeException for a null value, and only the setter assigns
    ''' the field. A field that has been set once therefore stays non-null for the life of the
    ''' object.
    ''' </summary>
    Public Property NoReg() As SqlString
        Get
            Return Me._noreg
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NoReg", "NoReg Can't be Null")
            Else
                Me._noreg = Value
            End If
        End Set
    End Property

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

    Public Property UsrUpdate() As SqlString
        Get
            Return Me._usrupdate
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("UsrUpdate", "UsrUpdate Can't be Null")
            Else
                Me._usrupdate = Value
            End If
        End Set
    End Property

    Public Property TglUpdate() As SqlDateTime
        Get
            Return Me._tglupdate
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("TglUpdate", "TglUpdate Can't be Null")
            Else
                Me._tglupdate = Value
            End If
        End Set
    End Property

    Public Property TglTerima() As SqlDateTime
        Get
            Return Me._tglTerima
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("[TglTerima]", "[TglTerima] Can't be Null")
            Else
                Me._tglTerima = Value
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Fills a table named ri_hdanalisarm with the rows from spri_hdanalisarm_SelectAll; no field
    ''' is sent. On an exception the error is published and the function ends without a Return, so
    ''' it gives Nothing and callers must check for that.
    ''' </summary>
    Public Overrides Function SelectAll() As System.Data.DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_hdanalisarm_SelectAll"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim dt As DataTable = New DataTable("ri_hdanalisarm")
        ' The adapter uses cmdToExecute as its SelectCommand, so the Connection set on the next
        ' line is still in effect when Fill runs.
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            _mainConnection.Open()
            adapter.Fill(dt)
            Return dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
    End Function
End Class
