''' <summary>
''' Reads drug items either all at once for the kdline property through an inline query, or one page
''' at a time through stored procedures. The paged reads can filter by kdline or by a
''' caller-supplied condition string. Each method opens the inherited _mainConnection, fills a new
''' DataTable and closes the connection in Finally. On an exception the error is published, and
''' because each Return sits inside Try, the function then returns Nothing, so callers must check
''' for it.
''' </summary>
Public Class ItemDrug
    Inherits BRInteractionBase
    Private _kdbarang, _kdline, _nmbarang As String

    Public Sub New()
        '' Nothing
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Select All data by kdline
    ''' </summary>
    ''' <returns>Return DataTable</returns>
    Public Function SelectAll_ByKdLine() As DataTable
        Dim _command As SqlClient.SqlCommand = New SqlClient.SqlCommand
        With _command
            ' Renames nmdesc1 to nmbarang, so the result columns are kdbarang and nmbarang; kdline
            ' goes in as a parameter rather than being joined into the text.
            .CommandText = "SELECT kdbarang, nmdesc1 AS nmbarang FROM fm_item WHERE kdline=@kdline"
            .CommandType = CommandType.Text
        End With

        Dim _dt As New DataTable("itemDrugs")
        Dim _da As New SqlClient.SqlDataAdapter(_command)
        _command.Connection = _mainConnection

        Try
            ' AddWithValue types the string as NVarChar; a Nothing kdline leaves @kdline
            ' unsupplied, so the query fails and the method returns Nothing.
            _command.Parameters.AddWithValue("@kdline", _kdline)

            _mainConnection.Open()
            _da.Fill(_dt)
            ' Finally still runs after this Return, but the table is already filled, so closing
            ' the connection does not change what the caller gets.
            Return _dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _command.Dispose()
            _da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Select Drug Item Data With Paging By kdline
    ''' </summary>
    ''' <returns>Return Datatable </returns>
    Public Function SelectWithPaging_ByKdLine(ByVal _firstRecordNo As Integer, ByVal _lastRecordNo As Integer) As DataTable
        Dim _command As SqlClient.SqlCommand = New SqlClient.SqlCommand
        With _command
            .CommandText = "spGetDrugItemWithPaging"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim _dt As DataTable = New DataTable("spGetDrugItemWithPaging")
        Dim _da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(_command)
        _command.Connection = _mainConnection

        Try
            _command.Parameters.AddWithValue("@kdline", _kdline)
            _command.Parameters.AddWithValue("@firstRecordNo", _firstRecordNo)
            _command.Parameters.AddWithValue("@lastRecordNo", _lastRecordNo)
            _mainConnection.Open()
            _da.Fill(_dt)
            Return _dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _command.Dispose()
            _da.Dispose()
        End Try
    End Function

    Public Function SelectWithPaging_ByCustomCondition(ByVal _firstRecordNo As Integer, ByVal _lastRecordNo As Integer, ByVal _condition As String) As DataTable
        Dim _command As SqlClient.SqlCommand = New SqlClient.SqlCommand
        With _command
            .CommandText = "spGetDrugItemWithPagingCustomCondition"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim _dt As DataTable = New DataTable("spGetDrugItemWithPagingCustomCondition")
        Dim _da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(_command)
        _command.Connection = _mainConnection

        Try
            _command.Parameters.AddWithValue("@firstRecordNo", _firstRecordNo)
            _command.Parameters.AddWithValue("@lastRecordNo", _lastRecordNo)
            _command.Parameters.AddWithValue("@condition", _condition)
            _mainConnection.Open()
            _da.Fill(_dt)
            Return _dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _command.Dispose()
            _da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Filter read at call time by SelectAll_ByKdLine and SelectWithPaging_ByKdLine, so it must be
    ''' set before either is called.
    ''' </summary>
    Public Property kdline() As String
        Get
            Return _kdline
        End Get
        Set(ByVal Value As String)
            _kdline = Value
        End Set
    End Property

End Class
