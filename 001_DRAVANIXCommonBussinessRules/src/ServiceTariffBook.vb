' Maps one ServiceTariffBook row, identified by its book number, onto private fields and exchanges
' it with SQL Server through stored procedures on the inherited _mainConnection. Callers set
' ServiceTariffBookNo and call SelectOne to load the subject, description, valid-from date and
' audit fields, or set the fields and call Insert, Update or Delete. Each method opens the shared
' connection, runs one command and closes it in Finally. On error it publishes through
' ExceptionManager and returns False or Nothing instead of throwing. SelectByValidFromDate finds
' books by the calendar day of their valid-from date.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports DRAVANIX.Medinfras.Common

Public Class ServiceTariffBook
    Inherits BRInteractionBase

    Private _ServiceTariffBookNo As String
    Private _Subject As String
    Private _Description As String
    ''' <summary>
    ''' Serves both as a stored column value and as the search key for SelectByValidFromDate.
    ''' </summary>
    Private _ValidFromDate As Date
    Private _UserIDInsert As String
    Private _UserIDUpdate As String
    ''' <summary>
    ''' The insert and update timestamps are only read back by SelectOne and are never sent by
    ''' Insert or Update.
    ''' </summary>
    Private _InsertDate As DateTime
    Private _UpdateDate As DateTime

    '~ Constructor
    Sub New()
    End Sub

    ''' <summary>
    ''' Only stores the connection string on the base class; with the parameterless constructor the
    ''' caller has to supply it before any database call.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    '~ Method
    Public Overrides Function Insert() As Boolean
        ' Sends all fields except the two timestamps. Returns True on success, and False after a
        ' published exception because nothing is returned from the Catch.
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spServiceTariffBook_Insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            cmdToExecute.Parameters.AddWithValue("@Subject", _Subject)
            cmdToExecute.Parameters.AddWithValue("@Description", _Description)
            cmdToExecute.Parameters.AddWithValue("@ValidFromDate", _ValidFromDate)
            cmdToExecute.Parameters.AddWithValue("@UserIDInsert", _UserIDInsert)
            cmdToExecute.Parameters.AddWithValue("@UserIDUpdate", _UserIDUpdate)
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    Public Overrides Function Update() As Boolean
        ' Sends the book number with the editable fields and UserIDUpdate; UserIDInsert is not
        ' passed.
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spServiceTariffBook_Update"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            cmdToExecute.Parameters.AddWithValue("@Subject", _Subject)
            cmdToExecute.Parameters.AddWithValue("@Description", _Description)
            cmdToExecute.Parameters.AddWithValue("@ValidFromDate", _ValidFromDate)
            cmdToExecute.Parameters.AddWithValue("@UserIDUpdate", _UserIDUpdate)
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        ' Only the book number is passed, so spServiceTariffBook_Delete alone decides what else is
        ' removed with the book.
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spServiceTariffBook_Delete"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Takes no filter parameters and returns the filled table, or Nothing after a published
    ''' exception.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spServiceTariffBook_SelectAll"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim myData As DataTable = New DataTable("spServiceTariffBook_SelectAll")
        Dim adapter As New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            _mainConnection.Open()
            adapter.Fill(myData)
            Return myData

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Copies the first returned row into every field; with no rows the fields stay as they were
    ''' and an empty table is returned. A NULL in any copied column makes CStr or CDate throw, so
    ''' the error is published, the fields are left partly updated and Nothing is returned. The
    ''' recStatus argument does not affect the query.
    ''' </summary>
    Public Overrides Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spServiceTariffBook_SelectOne"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim myData As DataTable = New DataTable("spServiceTariffBook_SelectOne")
        Dim adapter As New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            _mainConnection.Open()
            adapter.Fill(myData)
            If myData.Rows.Count > 0 Then
                _ServiceTariffBookNo = CStr(myData.Rows(0)("ServiceTariffBookNo"))
                _Subject = CStr(myData.Rows(0)("Subject"))
                _Description = CStr(myData.Rows(0)("Description"))
                _ValidFromDate = CDate(myData.Rows(0)("ValidFromDate"))
                _UserIDInsert = CStr(myData.Rows(0)("UserIDInsert"))
                _UserIDUpdate = CStr(myData.Rows(0)("UserIDUpdate"))
                _InsertDate = CDate(myData.Rows(0)("InsertDate"))
                _UpdateDate = CDate(myData.Rows(0)("UpdateDate"))
            End If
            Return myData

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Matches on calendar day only: CONVERT style 112 renders both sides as yyyymmdd text, so
    ''' stored values at different times of the same day all match _ValidFromDate. Because the
    ''' column is wrapped in CONVERT, the comparison is evaluated row by row.
    ''' </summary>
    Public Function SelectByValidFromDate() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "SELECT * FROM ServiceTariffBook WHERE CONVERT(VARCHAR,ValidFromDate,112) = CONVERT(VARCHAR,@ValidFromDate,112)"
        cmdToExecute.CommandType = CommandType.Text
        Dim myData As DataTable = New DataTable("spServiceTariffBook_SelectBy")
        Dim adapter As New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@ValidFromDate", _ValidFromDate)
            _mainConnection.Open()
            adapter.Fill(myData)
            Return myData

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
    End Function

    '~ Property
    Public Property ServiceTariffBookNo() As String
        Get
            Return _ServiceTariffBookNo
        End Get
        Set(value As String)
            _ServiceTariffBookNo = value
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return _Subject
        End Get
        Set(value As String)
            _Subject = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return _Description
        End Get
        Set(value As String)
            _Description = value
        End Set
    End Property

    ''' <summary>
    ''' Feeds Insert and Update as well as the day-level search in SelectByValidFromDate.
    ''' </summary>
    Public Property ValidFromDate As Date
        Get
            Return _ValidFromDate
        End Get
        Set(value As Date)
            _ValidFromDate = value
        End Set
    End Property

    Public Property UserIDInsert() As String
        Get
            Return _UserIDInsert
        End Get
        Set(value As String)
            _UserIDInsert = value
        End Set
    End Property

    Public Property UserIDUpdate() As String
        Get
            Return _UserIDUpdate
        End Get
        Set(value As String)
            _UserIDUpdate = value
        End Set
    End Property

    ''' <summary>
    ''' Filled only by SelectOne; never sent by Insert or Update.
    ''' </summary>
    Public Property InsertDate() As DateTime
        Get
            Return _InsertDate
        End Get
        Set(value As DateTime)
            _InsertDate = value
        End Set
    End Property

    Public Property UpdateDate() As DateTime
        Get
            Return _UpdateDate
        End Get
        Set(value As DateTime)
            _UpdateDate = value
        End Set
    End Property

End Class
