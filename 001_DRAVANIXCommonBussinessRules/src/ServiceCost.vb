' Maps a service cost record onto stored procedures and one parameterized query. The record is
' keyed by tariff book number, service item and class, and carries five decimal cost components
' plus audit fields. Callers set the properties, then Insert, Update or Delete send the private
' fields as parameters, while SelectOne copies the first returned row back into those same fields.
' Each data method opens the shared _mainConnection just before running and closes it in Finally,
' so it is closed again between calls. Any exception goes to ExceptionManager.Publish rather than
' being rethrown, and the method then returns its type's default value; CreateUpdateServiceCost
' works from its arguments rather than the fields.
Imports System
Imports System.Data
Imports DRAVANIX.Medinfras.Common
Imports System.Data.SqlClient
 
Public Class ServiceCost
  Inherits BRInteractionBase

#Region " Class Member Declarations "
  ''' <summary>
  ''' Key fields: SelectOne looks a row up by all three, while Delete and
  ''' SelectByServiceTariffBookNo send only the book number.
  ''' </summary>
  Private _ServiceTariffBookNo, _ServiceItemID, _classID As String
  ''' <summary>
  ''' Cost components: Insert and Update send all five, and SelectOne overwrites them from the row
  ''' it reads.
  ''' </summary>
  Private _materialCost, _laborCost, _overheadCost, _subcontractCost, _burdenCost As Decimal
  Private _UserIDInsert, _UserIDUpdate As String
  ''' <summary>
  ''' The audit dates are never sent to the database; only SelectOne sets them, from the InsertDate
  ''' and UpdateDate columns.
  ''' </summary>
  Private _InsertDate, _UpdateDate As DateTime
#End Region

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Hands the string to the inherited ConnectionString member; with the parameterless constructor,
  ''' the caller has to set it before any data method runs.
  ''' </summary>
  Public Sub New(ByVal strConnectionString As String)
    ConnectionString = strConnectionString
  End Sub

#Region " Insert "
  ''' <summary>
  ''' Sends every key and cost field plus both user IDs to spServiceCost_Insert and returns True
  ''' once ExecuteNonQuery completes. If anything throws, the exception is published, Finally still
  ''' closes the connection, and the function falls through to return False.
  ''' </summary>
  Public Overrides Function Insert() As Boolean
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spServiceCost_Insert"
    cmdToExecute.CommandType = CommandType.StoredProcedure
    cmdToExecute.Connection = _mainConnection
    Try
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@ServiceItemID", _ServiceItemID)
      cmdToExecute.Parameters.AddWithValue("@ClassID", _classID)
      cmdToExecute.Parameters.AddWithValue("@MaterialCost", _materialCost)
      cmdToExecute.Parameters.AddWithValue("@LaborCost", _laborCost)
      cmdToExecute.Parameters.AddWithValue("@OverheadCost", _overheadCost)
      cmdToExecute.Parameters.AddWithValue("@SubcontractCost", _subcontractCost)
      cmdToExecute.Parameters.AddWithValue("@BurdenCost", _burdenCost)
      cmdToExecute.Parameters.AddWithValue("@UserIDInsert", _UserIDInsert)
      cmdToExecute.Parameters.AddWithValue("@UserIDUpdate", _UserIDUpdate)

      _mainConnection.Open()
      cmdToExecute.ExecuteNonQuery()
      Return True
    Catch ex As Exception
      ExceptionManager.Publish(ex)
    Finally
      ' Runs after the Return as well as after a caught exception, so the shared connection is not
      ' left open for the next method that opens it.
      _mainConnection.Close()
      cmdToExecute.Dispose()
    End Try
  End Function
#End Region

#Region " Update "
  ''' <summary>
  ''' Takes the same parameters as Insert except UserIDInsert, so the recorded inserting user is not
  ''' resent; success and failure are reported the same way as Insert.
  ''' </summary>
  Public Overrides Function Update() As Boolean
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spServiceCost_Update"
    cmdToExecute.CommandType = CommandType.StoredProcedure
    cmdToExecute.Connection = _mainConnection
    Try
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@ServiceItemID", _ServiceItemID)
      cmdToExecute.Parameters.AddWithValue("@ClassID", _classID)
      cmdToExecute.Parameters.AddWithValue("@MaterialCost", _materialCost)
      cmdToExecute.Parameters.AddWithValue("@LaborCost", _laborCost)
      cmdToExecute.Parameters.AddWithValue("@OverheadCost", _overheadCost)
      cmdToExecute.Parameters.AddWithValue("@SubcontractCost", _subcontractCost)
      cmdToExecute.Parameters.AddWithValue("@BurdenCost", _burdenCost)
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
#End Region

#Region " Delete "
  ''' <summary>
  ''' Only the tariff book number reaches spServiceCost_Delete, and ServiceItemID and ClassID are
  ''' not passed. Which rows go is therefore decided by the procedure from that one value.
  ''' </summary>
  Public Overrides Function Delete() As Boolean
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spServiceCost_Delete"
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
#End Region

#Region " Select One "
  ''' <summary>
  ''' Returns every row spServiceCost_SelectAll yields, in a table named after the procedure,
  ''' without touching the instance fields. On failure it returns Nothing.
  ''' </summary>
  Public Overrides Function SelectAll() As DataTable
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spServiceCost_SelectAll"
    cmdToExecute.CommandType = CommandType.StoredProcedure
    Dim dt As DataTable = New DataTable(cmdToExecute.CommandText)
    ' The adapter holds this command object, so assigning Connection two lines later still takes
    ' effect when Fill runs.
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

  ''' <summary>
  ''' Looks up by all three key fields, and if any rows come back, copies only the first into every
  ''' field, audit dates included. With no rows the fields keep their earlier values and an empty
  ''' table is returned.
  ''' </summary>
  Public Overrides Function SelectOne(Optional ByVal recStatus As Common.DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spServiceCost_SelectOne"
    cmdToExecute.CommandType = CommandType.StoredProcedure
    Dim dt As DataTable = New DataTable(cmdToExecute.CommandText)
    Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
    cmdToExecute.Connection = _mainConnection
    Try
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@ServiceItemID", _ServiceItemID)
      cmdToExecute.Parameters.AddWithValue("@ClassID", _classID)
      _mainConnection.Open()
      adapter.Fill(dt)
      ' Columns are converted implicitly into String, Decimal and DateTime fields, so a DBNull in
      ' any of them throws; the exception is published and the method returns Nothing.
      If dt.Rows.Count > 0 Then
        _ServiceTariffBookNo = dt.Rows(0)("ServiceTariffBookNo")
        _ServiceItemID = dt.Rows(0)("ServiceItemID")
        _classID = dt.Rows(0)("ClassID")
        _materialCost = dt.Rows(0)("MaterialCost")
        _laborCost = dt.Rows(0)("LaborCost")
        _overheadCost = dt.Rows(0)("OverheadCost")
        _subcontractCost = dt.Rows(0)("SubcontractCost")
        _burdenCost = dt.Rows(0)("BurdenCost")
        _UserIDInsert = dt.Rows(0)("UserIDInsert")
        _UserIDUpdate = dt.Rows(0)("UserIDUpdate")
        _InsertDate = dt.Rows(0)("InsertDate")
        _UpdateDate = dt.Rows(0)("UpdateDate")
      End If
      Return dt
    Catch ex As Exception
      ExceptionManager.Publish(ex)
    Finally
      _mainConnection.Close()
      cmdToExecute.Dispose()
      adapter.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Filters on the book number alone through an inline parameterized query, so it can return many
  ''' rows across items and classes, and it leaves the fields unchanged. The table name follows the
  ''' procedure naming pattern even though no procedure is called.
  ''' </summary>
  Public Function SelectByServiceTariffBookNo() As DataTable
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "SELECT * FROM ServiceCost WHERE ServiceTariffBookNo=@ServiceTariffBookNo"
    cmdToExecute.CommandType = CommandType.Text
    Dim dt As DataTable = New DataTable("spServiceCost_SelectByServiceTariffBookNo")
    Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
    cmdToExecute.Connection = _mainConnection
    Try
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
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
#End Region

#Region "spCreateUpdateCost"
  ''' <summary>
  ''' Runs one of five per-component procedures with the six arguments passed straight through,
  ''' never the instance fields. For example, CostComponent "LaborCost" runs
  ''' spCreateUpdateLaborCost. How IsCostInPct and Cost are applied is left to the procedure.
  ''' </summary>
  Public Function CreateUpdateServiceCost(ByVal TempServiceTariffBookNo As String, ByVal ServiceTariffBookNo As String, ByVal ClassID As String, ByVal IsCostInPct As Boolean, ByVal Cost As Decimal, ByVal UserIDInsert As String, ByVal CostComponent As String) As Object
    Dim cmdToExecute As SqlCommand = New SqlCommand

    ' The procedure is chosen from the component name, and the five recognised values match the
    ' names of the cost properties below.
    Select Case CostComponent
      Case "MaterialCost"
        cmdToExecute.CommandText = "spCreateUpdateMaterialCost"
      Case "LaborCost"
        cmdToExecute.CommandText = "spCreateUpdateLaborCost"
      Case "OverheadCost"
        cmdToExecute.CommandText = "spCreateUpdateOverheadCost"
      Case "SubcontractCost"
        cmdToExecute.CommandText = "spCreateUpdateSubcontractCost"
      Case "BurdenCost"
        cmdToExecute.CommandText = "spCreateUpdateBurdenCost"
    End Select

    cmdToExecute.CommandType = CommandType.StoredProcedure
    cmdToExecute.Connection = _mainConnection
    Try
      cmdToExecute.Parameters.AddWithValue("@TempServiceTarffBookNo", TempServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", ServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@ClassID", ClassID)
      cmdToExecute.Parameters.AddWithValue("@IsCostInPct", IsCostInPct)
      cmdToExecute.Parameters.AddWithValue("@Cost", Cost)
      cmdToExecute.Parameters.AddWithValue("@UserIDInsert", UserIDInsert)
      
      _mainConnection.Open()
      cmdToExecute.ExecuteNonQuery()
      ' True is returned boxed as Object; after a published exception the function returns Nothing
      ' instead.
      Return True

    Catch ex As Exception
      ExceptionManager.Publish(ex)
    Finally
      _mainConnection.Close()
      cmdToExecute.Dispose()
    End Try
  End Function
#End Region

#Region "Selection Function"
  ''' <summary>
  ''' Plain pass-through properties with no validation, so values reach the procedures exactly as
  ''' set, and SelectOne overwrites them.
  ''' </summary>
  Public Property ServiceTariffBookNo() As String
    Get
      Return _ServiceTariffBookNo
    End Get
    Set(ByVal Value As String)
      _ServiceTariffBookNo = Value
    End Set
  End Property
  Public Property ServiceItemID() As String
    Get
      Return _ServiceItemID
    End Get
    Set(ByVal Value As String)
      _ServiceItemID = Value
    End Set
  End Property
  Public Property ClassID() As String
    Get
      Return _classID
    End Get
    Set(ByVal Value As String)
      _classID = Value
    End Set
  End Property
  Public Property MaterialCost() As Decimal
    Get
      Return _materialCost
    End Get
    Set(ByVal Value As Decimal)
      _materialCost = Value
    End Set
  End Property
  Public Property LaborCost() As Decimal
    Get
      Return _laborCost
    End Get
    Set(ByVal Value As Decimal)
      _laborCost = Value
    End Set
  End Property
  Public Property OverheadCost() As Decimal
    Get
      Return _overheadCost
    End Get
    Set(ByVal Value As Decimal)
      _overheadCost = Value
    End Set
  End Property
  Public Property SubcontractCost() As Decimal
    Get
      Return _subcontractCost
    End Get
    Set(ByVal Value As Decimal)
      _subcontractCost = Value
    End Set
  End Property
  Public Property BurdenCost() As Decimal
    Get
      Return _burdenCost
    End Get
    Set(ByVal Value As Decimal)
      _burdenCost = Value
    End Set
  End Property
  Public Property UserIDInsert() As String
    Get
      Return _UserIDInsert
    End Get
    Set(ByVal Value As String)
      _UserIDInsert = Value
    End Set
  End Property
  Public Property UserIDUpdate() As String
    Get
      Return _UserIDUpdate
    End Get
    Set(ByVal Value As String)
      _UserIDUpdate = Value
    End Set
  End Property
  Public Property InsertDate() As DateTime
    Get
      Return _InsertDate
    End Get
    Set(ByVal Value As DateTime)
      _InsertDate = Value
    End Set
  End Property
  Public Property UpdateDate() As DateTime
    Get
      Return _UpdateDate
    End Get
    Set(ByVal Value As DateTime)
      _UpdateDate = Value
    End Set
  End Property
#End Region

End Class
