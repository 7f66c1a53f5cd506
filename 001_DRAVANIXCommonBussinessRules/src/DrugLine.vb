' Wraps one line item record kept in plain .NET fields and maps it to the spfm_LineItem stored
' procedures. Insert and Update send the code, name and active flag, Delete and SelectOne key on
' the code alone, and SelectAll takes no input. SelectOne also copies the first returned row back
' into the fields, so the properties reflect the loaded record after that call. Each method opens
' the inherited connection for a single call and closes it in Finally. Failures are reported only
' through ExceptionManager.Publish and a False or Nothing result.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient


#End Region

''' <summary>
''' The fields here are plain String and Boolean, and no setter checks its value, so Nothing can be
''' assigned to the strings.
''' </summary>
Public Class DrugLine
    Inherits BRInteractionBase

#Region "Private Variables"
    Private _aktif As Boolean
    Private _kdLine As String
    Private _nmLine As String
    Private _COAPendapatan As String
    Private _COAPendapatanMaterial As String
    Private _COADiskon As String
    Private _COAPersediaan As String
    Private _COADiskonPembelian As String
    Private _COAHPP As String
    Private _COAPemakaian As String
    Private _COASelisihSO As String
    Private _COASelisihAdj As String
    Private _COAPPV As String

    Private _SublPendapatan As String
    Private _SublPendapatanMaterial As String
    Private _SublDiskon As String
    Private _SublPersediaan As String
    Private _SublDiskonPembelian As String
    Private _SublHPP As String
    Private _SublPemakaian As String
    Private _SublSelisihSO As String
    Private _SublSelisihAdj As String
    Private _SublPPV As String

#End Region

#Region "Constructor"
    Public Sub New()

    End Sub
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub
#End Region

#Region "Behaviours"
    ''' <summary>
    ''' AddWithValue infers each SQL type from the .NET value: the strings go as NVarChar sized to
    ''' their length, and the Boolean goes as Bit.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand
        cmdToExecute.CommandText = "spfm_LineItem_Insert" 'Nama SP
        cmdToExecute.CommandType = System.Data.CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@skdLine", _kdLine)
            cmdToExecute.Parameters.AddWithValue("@snmLine", _nmLine)
            cmdToExecute.Parameters.AddWithValue("@baktif", _aktif)
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            IsSuccess = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
        Return IsSuccess
    End Function
    ''' <summary>
    ''' Sends the same three values as Insert to spfm_LineItem_Update. True means no exception was
    ''' raised, not that a row matched the code.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand
        cmdToExecute.CommandText = "spfm_LineItem_Update" 'Nama SP
        cmdToExecute.CommandType = System.Data.CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@skdLine", _kdLine)
            cmdToExecute.Parameters.AddWithValue("@snmLine", _nmLine)
            cmdToExecute.Parameters.AddWithValue("@baktif", _aktif)
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            IsSuccess = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
        Return IsSuccess
    End Function
    ''' <summary>
    ''' Only _kdLine is sent, so set KdLine before calling.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand
        cmdToExecute.CommandText = "spfm_LineItem_Delete" 'Nama SP
        cmdToExecute.CommandType = System.Data.CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@skdLine", _kdLine)
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            IsSuccess = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
        Return IsSuccess
    End Function
    Public Overrides Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As System.Data.DataTable
        Dim retval As DataTable
        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        cmdToExecute.CommandText = "spfm_LineItem_SelectOne" 'Nama SP
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim dt As DataTable = New DataTable("fm_line")
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@skdLine", _kdLine)
            cmdToExecute.Parameters.AddWithValue("@srecstatus", CInt(recStatus))
            _mainConnection.Open()
            adapter.Fill(dt)
            ' Fields are overwritten only when a row comes back. With no rows they keep their
            ' earlier values, and the empty table is still returned.
            If dt.Rows.Count > 0 Then
                ' These assignments convert the column Objects implicitly. A DBNull in kdLine,
                ' nmLine or aktif throws, the exception is published and the result is Nothing,
                ' yet fields assigned before the failure keep their new values.
                _kdLine = dt.Rows(0)!kdLine
                _nmLine = dt.Rows(0)!nmLine
                _aktif = dt.Rows(0)!aktif
            End If

            retval = dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Returns the rows from spfm_LineItem_SelectAll as a table named fm_line and leaves the fields
    ''' untouched.
    ''' </summary>
    Public Overrides Function SelectAll() As System.Data.DataTable
        Dim retval As DataTable
        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand()
        cmdToExecute.CommandText = "spfm_LineItem_SelectAll" 'Nama SP
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim dt As DataTable = New DataTable("fm_line")
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            ' The explicit Open makes Fill leave the connection open, so the Finally block is what
            ' closes it.
            _mainConnection.Open()
            adapter.Fill(dt)
            retval = dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
        Return retval
    End Function
#End Region

#Region "Property Access"
    ''' <summary>
    ''' Plain pass-through: nothing trims or length-checks the value before it reaches the
    ''' procedures.
    ''' </summary>
    Public Property KdLine() As String
        Get
            Return _kdLine
        End Get
        Set(ByVal Value As String)
            _kdLine = Value
        End Set
    End Property
    Public Property NmLine() As String
        Get
            Return _nmLine
        End Get
        Set(ByVal Value As String)
            _nmLine = Value
        End Set
    End Property
    Public Property Aktif() As Boolean
        Get
            Return _aktif
        End Get
        Set(ByVal Value As Boolean)
            _aktif = Value
        End Set
    End Property

#End Region

End Class
