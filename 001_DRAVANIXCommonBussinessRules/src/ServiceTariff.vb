' Maps one row of the ServiceTariff table onto private fields and moves it to and from SQL Server
' through stored procedures on the inherited _mainConnection. The row is keyed by tariff book
' number, service item, class and tariff scheme. A caller sets the key properties and calls
' SelectOne to load the other fields, or sets every field and calls Insert, Update or Delete. Each
' of these opens the shared connection, runs one command and closes it in Finally, so calls on one
' instance must not overlap. The single-row methods publish any exception through ExceptionManager
' and return a default value instead of throwing, while InsertIntoServiceTariff writes a batch of
' rows in one transaction and rethrows on failure.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports DRAVANIX.Medinfras.Common

''' <summary>
''' Overrides the Insert, Update, Delete, SelectAll and SelectOne members of BRInteractionBase and
''' uses its _mainConnection, _transaction and transaction helpers.
''' </summary>
Public Class ServiceTariff
    Inherits BRInteractionBase

    ''' <summary>
    ''' Also stamped onto every row written by InsertIntoServiceTariff, so the batch takes its book
    ''' number from this field and not from the DataTable.
    ''' </summary>
    Private _ServiceTariffBookNo As String
    Private _ServiceItemID As String
    Private _classID As String
    Private _tariffSchemeID As String
    ''' <summary>
    ''' The base price and the four unit prices are all sent on Insert and Update and are refilled
    ''' by SelectOne.
    ''' </summary>
    Private _basePrice As Decimal
    Private _unitPrice As Decimal
    Private _unitPrice2 As Decimal
    Private _unitPrice3 As Decimal
    Private _unitPrice4 As Decimal
    Private _UserIDInsert As String
    Private _UserIDUpdate As String
    ''' <summary>
    ''' The insert and update timestamps are never sent to the database; only SelectOne fills them.
    ''' </summary>
    Private _InsertDate As DateTime
    Private _UpdateDate As DateTime

    '~ Constructor
    Sub New()
    End Sub

    ''' <summary>
    ''' Only stores the connection string on the base class, so a caller using the parameterless
    ''' constructor has to supply it before any database call.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    '~ Method
    Public Overrides Function Insert() As Boolean
        ' Sends every field except the two timestamps to spServiceTariff_Insert. After Return True
        ' inside Try, Finally still runs and closes the connection. On an exception the error is
        ' published and the function falls off its end, so it returns False.
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spServiceTariff_Insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            cmdToExecute.Parameters.AddWithValue("@ServiceItemID", _ServiceItemID)
            cmdToExecute.Parameters.AddWithValue("@ClassID", _classID)
            cmdToExecute.Parameters.AddWithValue("@TariffSchemeID", _tariffSchemeID)
            cmdToExecute.Parameters.AddWithValue("@BasePrice", _basePrice)
            cmdToExecute.Parameters.AddWithValue("@UnitPrice", _unitPrice)
            cmdToExecute.Parameters.AddWithValue("@UnitPrice2", _unitPrice2)
            cmdToExecute.Parameters.AddWithValue("@UnitPrice3", _unitPrice3)
            cmdToExecute.Parameters.AddWithValue("@UnitPrice4", _unitPrice4)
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
        ' Follows the same flow as Insert, but UserIDInsert is not passed, so only the updater's
        ' ID travels with the four key fields and the prices.
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spServiceTariff_Update"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            cmdToExecute.Parameters.AddWithValue("@ServiceItemID", _ServiceItemID)
            cmdToExecute.Parameters.AddWithValue("@ClassID", _classID)
            cmdToExecute.Parameters.AddWithValue("@TariffSchemeID", _tariffSchemeID)
            cmdToExecute.Parameters.AddWithValue("@BasePrice", _basePrice)
            cmdToExecute.Parameters.AddWithValue("@UnitPrice", _unitPrice)
            cmdToExecute.Parameters.AddWithValue("@UnitPrice2", _unitPrice2)
            cmdToExecute.Parameters.AddWithValue("@UnitPrice3", _unitPrice3)
            cmdToExecute.Parameters.AddWithValue("@UnitPrice4", _unitPrice4)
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

    ''' <summary>
    ''' Passes only the book number, tariff scheme and service item; ClassID is not sent, so
    ''' spServiceTariff_Delete alone decides which class rows are removed.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spServiceTariff_Delete"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            cmdToExecute.Parameters.AddWithValue("@TariffSchemeID", _tariffSchemeID)
            cmdToExecute.Parameters.AddWithValue("@ServiceItemID", _ServiceItemID)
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
    ''' Returns the filled table, or Nothing when the Catch path runs, because nothing is returned
    ''' after it; callers should test for Nothing before reading Rows.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spServiceTariff_SelectAll"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim myData As DataTable = New DataTable("spServiceTariff_SelectAll")
        ' The adapter keeps a reference to this same command, so assigning Connection on the next
        ' line still takes effect before Fill.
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
    ''' Looks up by all four key fields. When at least one row comes back, it copies the first row
    ''' into every field, including the timestamps. With no rows the fields keep their earlier
    ''' values and an empty table is returned.
    ''' </summary>
    Public Overrides Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spServiceTariff_SelectOne"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim myData As DataTable = New DataTable("spServiceTariff_SelectOne")
        Dim adapter As New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            cmdToExecute.Parameters.AddWithValue("@ServiceItemID", _ServiceItemID)
            cmdToExecute.Parameters.AddWithValue("@ClassID", _classID)
            cmdToExecute.Parameters.AddWithValue("@TariffSchemeID", _tariffSchemeID)
            _mainConnection.Open()
            adapter.Fill(myData)
            If myData.Rows.Count > 0 Then
                ' CStr, CDec and CDate throw on DBNull. A NULL in any copied column therefore
                ' jumps to the Catch, leaves the fields assigned before it already overwritten,
                ' and makes the method return Nothing.
                _ServiceTariffBookNo = CStr(myData.Rows(0)("ServiceTariffBookNo"))
                _ServiceItemID = CStr(myData.Rows(0)("ServiceItemID"))
                _classID = CStr(myData.Rows(0)("ClassID"))
                _tariffSchemeID = CStr(myData.Rows(0)("TariffSchemeID"))
                _basePrice = CDec(myData.Rows(0)("BasePrice"))
                _unitPrice = CDec(myData.Rows(0)("UnitPrice"))
                _unitPrice2 = CDec(myData.Rows(0)("UnitPrice2"))
                _unitPrice3 = CDec(myData.Rows(0)("UnitPrice3"))
                _unitPrice4 = CDec(myData.Rows(0)("UnitPrice4"))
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
    ''' Unlike SelectOne, this filters only on book number and tariff scheme, so it returns every
    ''' service item and class in that pair and copies no row into the fields.
    ''' </summary>
    Public Function SelectByServiceTariffBookNo() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        ' Uses inline SQL text instead of a stored procedure, but the values still travel as
        ' parameters.
        cmdToExecute.CommandText = "SELECT * FROM ServiceTariff WHERE ServiceTariffBookNo=@ServiceTariffBookNo AND TariffSchemeID=@TariffSchemeID"
        cmdToExecute.CommandType = CommandType.Text
        Dim myData As DataTable = New DataTable("spServiceTariff_SelectByServiceTariffBookNo")
        Dim adapter As New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            cmdToExecute.Parameters.AddWithValue("@TariffSchemeID", _tariffSchemeID)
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
    ''' Takes its inputs as arguments instead of fields and forwards them to
    ''' spCreateUpdateServiceTariff. The return is typed Object: a boxed True on success, or Nothing
    ''' after a published exception.
    ''' </summary>
    Public Function CreateUpdateServiceTariff(ByVal TempServiceTariffBookNo As String, ByVal ServiceTariffBookNo As String, _
                                              ByVal ClassID As String, ByVal IsTariffInPct As Boolean, _
                                              ByVal Tariff As Decimal, ByVal UserIDInsert As String) As Object
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spCreateUpdateServiceTariff"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.AddWithValue("@TempServiceTarffBookNo", TempServiceTariffBookNo)
            cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", ServiceTariffBookNo)
            cmdToExecute.Parameters.AddWithValue("@ClassID", ClassID)
            ' IsTariffInPct and Tariff are passed through unchanged, and this method does no
            ' percentage arithmetic of its own.
            cmdToExecute.Parameters.AddWithValue("@IsTariffInPct", IsTariffInPct)
            cmdToExecute.Parameters.AddWithValue("@Tariff", Tariff)
            cmdToExecute.Parameters.AddWithValue("@UserIDInsert", UserIDInsert)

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
    ''' Writes every row of tblTmpAfterMix inside one transaction. Rows whose isNew column reads
    ''' true go to the insert procedure and the rest go to the update procedure. Book number and
    ''' user IDs come from this object's fields, while item, class, scheme and prices come from each
    ''' row. Returns True after commit; any failure rolls back every row written so far and is
    ''' rethrown, not published.
    ''' </summary>
    Public Function InsertIntoServiceTariff(ByVal tblTmpAfterMix As DataTable) As Boolean
        Dim result As Boolean = False
        ' Both commands are built once and reused for every row, and only their parameters are
        ' rebuilt on each pass.
        Dim cmdInsertServiceTariff As New SqlCommand
        cmdInsertServiceTariff.CommandText = "dbo.[spServiceTariff_Insert]"
        cmdInsertServiceTariff.CommandType = CommandType.StoredProcedure

        Dim cmdUpdateServiceTariff As New SqlCommand
        cmdUpdateServiceTariff.CommandText = "dbo.[spServiceTariff_Update]"
        cmdUpdateServiceTariff.CommandType = CommandType.StoredProcedure

        ' Opened before Try so the transaction can begin on an open connection that both commands
        ' share.
        _mainConnection.Open()
        cmdInsertServiceTariff.Connection = _mainConnection
        cmdUpdateServiceTariff.Connection = _mainConnection

        Begintrans()
        Try
            ' Both commands must be enlisted, because SqlCommand refuses to execute on a
            ' connection with a pending local transaction unless its Transaction property is set.
            cmdInsertServiceTariff.Transaction = _transaction
            cmdUpdateServiceTariff.Transaction = _transaction

            ' An empty table skips the loop but still commits, so the result is True with nothing
            ' written.
            If tblTmpAfterMix.Rows.Count > 0 Then

                For Each row As DataRow In tblTmpAfterMix.Rows
                    ' Clearing both collections on each pass stops the previous row's parameters
                    ' from piling up on the reused command.
                    cmdInsertServiceTariff.Parameters.Clear()
                    cmdUpdateServiceTariff.Parameters.Clear()
                    ' For example, three rows flagged true, false, true run insert, update, insert
                    ' in that order on the same transaction.
                    If ProcessNull.GetBoolean(row("isNew")) Then
                        cmdInsertServiceTariff.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
                        cmdInsertServiceTariff.Parameters.AddWithValue("@ServiceItemID", ProcessNull.GetString(row("ServiceItemID")))
                        cmdInsertServiceTariff.Parameters.AddWithValue("@ClassID", ProcessNull.GetString(row("ClassID")))
                        cmdInsertServiceTariff.Parameters.AddWithValue("@TariffSchemeID", ProcessNull.GetString(row("TariffSchemeID")))
                        cmdInsertServiceTariff.Parameters.AddWithValue("@BasePrice", ProcessNull.GetDecimal(row("BasePrice")))
                        cmdInsertServiceTariff.Parameters.AddWithValue("@UnitPrice", ProcessNull.GetDecimal(row("UnitPrice")))
                        cmdInsertServiceTariff.Parameters.AddWithValue("@UnitPrice2", ProcessNull.GetDecimal(row("UnitPrice2")))
                        cmdInsertServiceTariff.Parameters.AddWithValue("@UnitPrice3", ProcessNull.GetDecimal(row("UnitPrice3")))
                        cmdInsertServiceTariff.Parameters.AddWithValue("@UnitPrice4", ProcessNull.GetDecimal(row("UnitPrice4")))
                        ' The same UserIDInsert and UserIDUpdate values, taken from the object's
                        ' fields, apply to every inserted row.
                        cmdInsertServiceTariff.Parameters.AddWithValue("@UserIDInsert", _UserIDInsert)
                        cmdInsertServiceTariff.Parameters.AddWithValue("@UserIDUpdate", _UserIDUpdate)

                        cmdInsertServiceTariff.ExecuteNonQuery()
                    Else
                        ' The update path sends no UserIDInsert, which matches the single-row
                        ' Update.
                        cmdUpdateServiceTariff.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
                        cmdUpdateServiceTariff.Parameters.AddWithValue("@ServiceItemID", ProcessNull.GetString(row("ServiceItemID")))
                        cmdUpdateServiceTariff.Parameters.AddWithValue("@ClassID", ProcessNull.GetString(row("ClassID")))
                        cmdUpdateServiceTariff.Parameters.AddWithValue("@TariffSchemeID", ProcessNull.GetString(row("TariffSchemeID")))
                        cmdUpdateServiceTariff.Parameters.AddWithValue("@BasePrice", ProcessNull.GetDecimal(row("BasePrice")))
                        cmdUpdateServiceTariff.Parameters.AddWithValue("@UnitPrice", ProcessNull.GetDecimal(row("UnitPrice")))
                        cmdUpdateServiceTariff.Parameters.AddWithValue("@UnitPrice2", ProcessNull.GetDecimal(row("UnitPrice2")))
                        cmdUpdateServiceTariff.Parameters.AddWithValue("@UnitPrice3", ProcessNull.GetDecimal(row("UnitPrice3")))
                        cmdUpdateServiceTariff.Parameters.AddWithValue("@UnitPrice4", ProcessNull.GetDecimal(row("UnitPrice4")))
                        cmdUpdateServiceTariff.Parameters.AddWithValue("@UserIDUpdate", _UserIDUpdate)

                        cmdUpdateServiceTariff.ExecuteNonQuery()
                    End If
                Next
            End If
            ' Commit happens once, after the last row, so a failure on any row discards all of
            ' them.
            CommitTrans()
            result = True
        Catch ex As Exception
            ' After the rollback the caller receives a new plain Exception that carries only the
            ' original message, not the original exception type.
            RollBackTrans()
            result = False
            Throw New Exception(ex.Message)
        Finally
            ' Finally also runs after the rethrow, so the connection is closed and both commands
            ' are disposed on either path.
            _mainConnection.Close()
            cmdInsertServiceTariff.Dispose()
            cmdUpdateServiceTariff.Dispose()
        End Try
        Return result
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

    Public Property ServiceItemID() As String
        Get
            Return _ServiceItemID
        End Get
        Set(value As String)
            _ServiceItemID = value
        End Set
    End Property

    Public Property ClassID() As String
        Get
            Return _classID
        End Get
        Set(value As String)
            _classID = value
        End Set
    End Property

    Public Property TariffSchemeID() As String
        Get
            Return _tariffSchemeID
        End Get
        Set(value As String)
            _tariffSchemeID = value
        End Set
    End Property

    Public Property BasePrice() As Decimal
        Get
            Return _basePrice
        End Get
        Set(value As Decimal)
            _basePrice = value
        End Set
    End Property

    Public Property UnitPrice() As Decimal
        Get
            Return _unitPrice
        End Get
        Set(value As Decimal)
            _unitPrice = value
        End Set
    End Property

    Public Property UnitPrice2() As Decimal
        Get
            Return _unitPrice2
        End Get
        Set(value As Decimal)
            _unitPrice2 = value
        End Set
    End Property

    Public Property UnitPrice3() As Decimal
        Get
            Return _unitPrice3
        End Get
        Set(value As Decimal)
            _unitPrice3 = value
        End Set
    End Property

    Public Property UnitPrice4() As Decimal
        Get
            Return _unitPrice4
        End Get
        Set(value As Decimal)
            _unitPrice4 = value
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
    ''' Filled only by SelectOne; Insert and Update ignore whatever value is set here.
    ''' </summary>
    Public Property InsertDate() As DateTime
        Get
            Return _InsertDate
        End Get
        Set(value As DateTime)
            _InsertDate = value
        End Set
    End Property

    ''' <summary>
    ''' Like InsertDate, this is read back by SelectOne and never written by this class's commands.
    ''' </summary>
    Public Property UpdateDate() As DateTime
        Get
            Return _UpdateDate
        End Get
        Set(value As DateTime)
            _UpdateDate = value
        End Set
    End Property

End Class
