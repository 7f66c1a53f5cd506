' Maps one record that pairs a service tariff book number with an MCU service item and its unit
' price, and moves it between private fields and SQL Server. Callers set the properties, then call
' Insert, Update or Delete, or call SelectOne to load the fields from the first matching row.
' Every command runs on the inherited _mainConnection, which each method opens itself and closes
' in its Finally block. Two calls on one instance must not overlap, because opening an already
' open connection throws. On any exception the error goes to ExceptionManager.Publish and the
' function returns its type's default instead of throwing: False for Boolean, Nothing for
' DataTable or Object.
Option Strict On

Imports System
Imports System.Data
Imports System.Data.SqlClient

Public Class ServiceMCUTariff
    Inherits BRInteractionBase

    Private _ServiceTariffBookNo As String
    Private _ServiceItemMCUID As String
    Private _unitPrice As Decimal
    Private _UserIDInsert As String
    Private _UserIDUpdate As String
    ''' <summary>
    ''' _InsertDate and _UpdateDate are filled only by SelectOne; no write method sends either of
    ''' them to the database.
    ''' </summary>
    Private _InsertDate As DateTime
    Private _UpdateDate As DateTime

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stores the connection string through the inherited ConnectionString property. With the
    ''' parameterless constructor the caller must set it before any database call.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        Me.ConnectionString = strConnectionString
    End Sub
    ' Executing - Insert Stored Procedure
    '-----------------------------------
    Public Overrides Function Insert() As Boolean
        Dim objSql As SqlCommand
        objSql = New SqlCommand
        objSql.CommandText = "spServiceMCUTariff_Insert"
        objSql.CommandType = CommandType.StoredProcedure
        objSql.Connection = _mainConnection

        Try
            ' Every value comes straight from the fields, including both user IDs, so the caller
            ' must set all of them through the properties before calling Insert.
            objSql.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            objSql.Parameters.AddWithValue("@ServiceItemMCUID", _ServiceItemMCUID)
            objSql.Parameters.AddWithValue("@UnitPrice", _unitPrice)
            objSql.Parameters.AddWithValue("@UserIDInsert", _UserIDInsert)
            objSql.Parameters.AddWithValue("@UserIDUpdate", _UserIDUpdate)

            ' The connection is opened only after the parameters are added. A failure while
            ' building the command still reaches Finally, where Close on a connection that never
            ' opened does nothing.
            _mainConnection.Open()
            objSql.ExecuteNonQuery()
            ' Reached only when ExecuteNonQuery did not throw. The affected-row count it returns
            ' is ignored, so True does not prove that a row was written.
            Return True
        Catch ex As Exception
            ' After publishing, control leaves the Try without reaching a Return, so the function
            ' yields False.
            ExceptionManager.Publish(ex)
        Finally
            ' Runs on success and failure alike, so the shared connection is closed before any
            ' later method opens it again.
            _mainConnection.Close()
            objSql.Dispose()
        End Try
    End Function

    Public Overrides Function Update() As Boolean
        Dim objSql As SqlCommand
        objSql = New SqlCommand
        objSql.CommandText = "spServiceMCUTariff_Update"
        objSql.CommandType = CommandType.StoredProcedure
        objSql.Connection = _mainConnection

        Try
            objSql.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            objSql.Parameters.AddWithValue("@ServiceItemMCUID", _ServiceItemMCUID)
            objSql.Parameters.AddWithValue("@UnitPrice", _unitPrice)
            ' Sends UserIDUpdate but not UserIDInsert, so the inserting user is never passed on an
            ' update.
            objSql.Parameters.AddWithValue("@UserIDUpdate", _UserIDUpdate)

            _mainConnection.Open()
            objSql.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            objSql.Dispose()
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        Dim objSql As SqlCommand
        objSql = New SqlCommand
        objSql.CommandText = "spServiceMCUTariff_Delete"
        objSql.CommandType = CommandType.StoredProcedure
        objSql.Connection = _mainConnection

        Try
            ' Only the book number is bound; the item ID and price fields play no part in this
            ' call.
            objSql.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            _mainConnection.Open()
            objSql.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            objSql.Dispose()
        End Try
    End Function

    Public Overrides Function SelectAll() As DataTable
        Dim objSql As SqlCommand
        Dim objTable As DataTable
        Dim objAdapter As SqlDataAdapter

        objSql = New SqlCommand
        ' Takes no parameters and ignores every field, and the returned table is named after the
        ' procedure.
        objSql.CommandText = "spServiceMCUTariff_SelectAll"
        objSql.CommandType = CommandType.StoredProcedure

        objTable = New DataTable("spServiceMCUTariff_SelectAll")
        objAdapter = New SqlDataAdapter(objSql)
        ' Assigning the connection after building the adapter still works, because the adapter
        ' holds this same command object as its select command.
        objSql.Connection = _mainConnection

        Try
            ' Because the connection is opened explicitly, Fill leaves it open instead of opening
            ' and closing it itself, and Finally then closes it.
            _mainConnection.Open()
            objAdapter.Fill(objTable)
            Return objTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            objSql.Dispose()
            objAdapter.Dispose()
        End Try
    End Function

    '-------------------------------
    ' SELECT ONE - Selects values for a particular record
    Public Overrides Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
        Dim objSql As SqlCommand
        Dim objTable As DataTable
        Dim objAdapter As SqlDataAdapter

        objSql = New SqlCommand
        objSql.CommandText = "spServiceMCUTariff_SelectOne"
        objSql.CommandType = CommandType.StoredProcedure

        objTable = New DataTable("spServiceMCUTariff_SelectOne")
        objAdapter = New SqlDataAdapter(objSql)
        objSql.Connection = _mainConnection

        Try
            objSql.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            objSql.Parameters.AddWithValue("@ServiceItemID", _ServiceItemMCUID)

            _mainConnection.Open()
            objAdapter.Fill(objTable)

            ' With no matching row, the fields keep whatever values they already held and the
            ' empty table is still returned.
            If objTable.Rows.Count > 0 Then
                ' Each column is cast directly. A DBNull value makes CType throw into the Catch,
                ' so fields assigned before that column keep their new values, later ones stay
                ' unchanged, and the method returns Nothing.
                _ServiceTariffBookNo = CType(objTable.Rows(0)("ServiceTariffBookNo"), String)
                _ServiceItemMCUID = CType(objTable.Rows(0)("ServiceItemMCUID"), String)
                _unitPrice = CType(objTable.Rows(0)("UnitPrice"), Decimal)
                _UserIDInsert = CType(objTable.Rows(0)("UserIDInsert"), String)
                _UserIDUpdate = CType(objTable.Rows(0)("UserIDUpdate"), String)
                _InsertDate = CType(objTable.Rows(0)("InsertDate"), DateTime)
                _UpdateDate = CType(objTable.Rows(0)("UpdateDate"), DateTime)
            End If

            Return objTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            objSql.Dispose()
            objAdapter.Dispose()
        End Try
    End Function

    Public Function SelectByServiceTariffBookNo() As DataTable
        Dim objSql As SqlCommand
        Dim objTable As DataTable
        Dim objAdapter As SqlDataAdapter

        objSql = New SqlCommand
        ' Uses inline SQL with the book number bound as a parameter, not a stored procedure.
        ' Unlike SelectOne, it leaves the fields untouched and may return many rows.
        objSql.CommandText = "SELECT * FROM ServiceMCUTariff WHERE ServiceTariffBookNo=@ServiceTariffBookNo"
        objSql.CommandType = CommandType.Text

        objTable = New DataTable("spServiceMCUTariff_SelectByServiceTariffBookNo")
        objAdapter = New SqlDataAdapter(objSql)
        objSql.Connection = _mainConnection

        Try
            objSql.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)

            _mainConnection.Open()
            objAdapter.Fill(objTable)

            Return objTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            objSql.Dispose()
            objAdapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Works only from its arguments, never from the instance fields. It returns a boxed True on
    ''' success, or Nothing after a published failure.
    ''' </summary>
    Public Function CreateUpdateServiceMCUTariff(ByVal TempServiceTariffBookNo As String, ByVal ServiceTariffBookNo As String, ByVal IsTariffInPct As Boolean, ByVal Tariff As Decimal, ByVal UserIDInsert As String) As Object
        Dim objSql As SqlCommand
        objSql = New SqlCommand
        objSql.CommandText = "spCreateUpdateServiceMCUTariff"
        objSql.CommandType = CommandType.StoredProcedure
        objSql.Connection = _mainConnection

        Try
            objSql.Parameters.AddWithValue("@TempServiceTarffBookNo", TempServiceTariffBookNo)
            objSql.Parameters.AddWithValue("@ServiceTariffBookNo", ServiceTariffBookNo)
            ' IsTariffInPct and Tariff are passed through unchanged; this method does no
            ' arithmetic with either of them.
            objSql.Parameters.AddWithValue("@IsTariffInPct", IsTariffInPct)
            objSql.Parameters.AddWithValue("@Tariff", Tariff)
            objSql.Parameters.AddWithValue("@UserIDInsert", UserIDInsert)

            _mainConnection.Open()
            objSql.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            objSql.Dispose()
        End Try
    End Function

    '----------------------------------
    Public Property ServiceTariffBookNo() As String
        Get
            Return _ServiceTariffBookNo
        End Get
        Set(ByVal value As String)
            _ServiceTariffBookNo = value
        End Set
    End Property

    Public Property ServiceItemMCUID() As String
        Get
            Return _ServiceItemMCUID
        End Get
        Set(ByVal value As String)
            _ServiceItemMCUID = value
        End Set
    End Property

    Public Property UnitPrice As Decimal
        Get
            Return _unitPrice
        End Get
        Set(ByVal value As Decimal)
            _unitPrice = value
        End Set
    End Property

    Public Property UserIDInsert() As String
        Get
            Return _UserIDInsert
        End Get
        Set(ByVal value As String)
            _UserIDInsert = value
        End Set
    End Property

    Public Property UserIDUpdate() As String
        Get
            Return _UserIDUpdate
        End Get
        Set(ByVal value As String)
            _UserIDUpdate = value
        End Set
    End Property

    Public Property InsertDate As System.DateTime
        Get
            Return _InsertDate
        End Get
        Set
            _InsertDate = Value
        End Set
    End Property

    Public Property UpdateDate As System.DateTime
        Get
            Return _UpdateDate
        End Get
        Set
            _UpdateDate = Value
        End Set
    End Property
End Class
