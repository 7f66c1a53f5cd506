Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.SqlTypes

Public Class Sensus
    Inherits BRInteractionBase
#Region "Class Member Declarations"
    Private _tgl As SqlDateTime


#End Region

Public Sub New()

    MyBase.New()

End Sub


''' <summary>
''' Stores the given connection string only after the base constructor has run.
''' </summary>
Public Sub New(ByVal strConnectionString As String)

    MyBase.New()
    Me.ConnectionString = strConnectionString

End Sub

    ''' <summary>
    ''' Runs the census stored procedure for the given date, always flagged as manual; returns True
    ''' once it completes, while any exception is published and the function falls through to the
    ''' Boolean default, False.
    ''' </summary>
    Public Function ProsesSensusRIFactofSensus(ByVal tgl As DateTime) As Boolean
        Dim _cmd As New SqlCommand

        _cmd.CommandText = "dbo.[spri_insertsensus]"
        ' Zero removes the command time limit, so the client never cuts off a long census run.
        _cmd.CommandTimeout = 0
        _cmd.CommandType = CommandType.StoredProcedure
        _cmd.Connection = _mainConnection

        Try
            _cmd.Parameters.AddWithValue("@tgl", tgl)
            _cmd.Parameters.AddWithValue("@manual", True)

            _mainConnection.Open()
            _cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            ' Closing in Finally frees the shared connection whether the call succeeded or failed,
            ' so a later call can open it again.
            _mainConnection.Close()
            _cmd.Dispose()
        End Try

    End Function

    Public ReadOnly Property tgl() As SqlDateTime
        Get
            Return _tgl
        End Get
    End Property

End Class
