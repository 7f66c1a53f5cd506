Imports System.Data.SqlClient

''' <summary>
''' Base of the business-rule classes: one connection on HisConfiguration.ConnectionString (or the
''' string set through ConnectionString), the overridable data jobs, and a local transaction.
''' </summary>
Public MustInherit Class BRInteractionBase
    Implements IDisposable

    Protected _mainConnection As SqlConnection
    Protected _transaction As SqlTransaction
    Private _connectionString As String

    Public Sub New()
        ConnectionString = HisConfiguration.ConnectionString
    End Sub

    Public Property ConnectionString() As String
        Get
            Return _connectionString
        End Get
        Set(ByVal Value As String)
            _connectionString = Value
            _mainConnection = New SqlConnection(Value)
        End Set
    End Property

    Public Overridable Function Insert() As Boolean
        Return False
    End Function

    Public Overridable Function Update() As Boolean
        Return False
    End Function

    Public Overridable Function Delete() As Boolean
        Return False
    End Function

    Public Overridable Function SelectAll() As DataTable
        Return Nothing
    End Function

    Public Overridable Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
        Return Nothing
    End Function

    ''' <summary>Starts a local transaction on the already open _mainConnection.</summary>
    Protected Overridable Sub Begintrans()
        _transaction = _mainConnection.BeginTransaction()
    End Sub

    Protected Sub CommitTrans()
        _transaction.Commit()
    End Sub

    Protected Sub RollBackTrans()
        _transaction.Rollback()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _mainConnection.Dispose()
    End Sub

End Class
