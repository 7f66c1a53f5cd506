' Stores and reads drug tariff rows in SQL Server, keyed by ServiceTariffBookNo and TariffSchemeID
' together with DrugItemID and ClassID. Callers set the properties first; each method then copies
' the matching fields into parameters, opens the inherited _mainConnection, runs a stored
' procedure or a text query, and closes the connection and disposes the command in Finally.
' SelectOne goes the other way and copies the first returned row back into the fields. No method
' rethrows: exceptions go to ExceptionManager.Publish, and the function then returns its type's
' default value.
Imports System.Data.SqlClient

Public Class DrugTariff
  Inherits DRAVANIX.Common.BussinessRules.BRInteractionBase

#Region "Constructor"
  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal strConnectionString As String)
    ' The base parameterless constructor still runs implicitly before ConnectionString is
    ' assigned.
    ConnectionString = strConnectionString
  End Sub
#End Region

#Region "Method"
  ''' <summary>
  ''' Sends every writable field, including both user IDs, to spDrugTariff_Insert, and returns True
  ''' once ExecuteNonQuery completes.
  ''' </summary>
  Public Overrides Function Insert() As Boolean
    Dim oCommand As New SqlCommand

    oCommand.CommandText = "spDrugTariff_Insert"
    oCommand.CommandType = CommandType.StoredProcedure
    ' All methods share this connection and open it per call, so calls on one instance must not
    ' overlap: Open on an already open connection throws.
    oCommand.Connection = _mainConnection

    Try
      oCommand.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      oCommand.Parameters.AddWithValue("@DrugItemID", _drugItemID)
      oCommand.Parameters.AddWithValue("@ClassID", _classID)
      oCommand.Parameters.AddWithValue("@tariffSchemeID", _tariffSchemeID)
      oCommand.Parameters.AddWithValue("@StandardUnitPrice", _standardUnitPrice)
      oCommand.Parameters.AddWithValue("@unitMargin", _unitMargin)
      oCommand.Parameters.AddWithValue("@MarginGroupID", _marginGroupID)
      oCommand.Parameters.AddWithValue("@UserIDInsert", _UserIDInsert)
      oCommand.Parameters.AddWithValue("@UserIDUpdate", _UserIDUpdate)

      _mainConnection.Open()
      oCommand.ExecuteNonQuery()

      Return True
    Catch ex As Exception
      ' The exception is published and not rethrown, and this path has no Return, so the function
      ' yields False.
      ExceptionManager.Publish(ex)
    Finally
      _mainConnection.Close()
      oCommand.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Sends the same fields as Insert except UserIDInsert, so the stored creator is never passed on
  ''' update.
  ''' </summary>
  Public Overrides Function Update() As Boolean
    Dim oCommand As New SqlCommand

    oCommand.CommandText = "spDrugTariff_Update"
    oCommand.CommandType = CommandType.StoredProcedure
    oCommand.Connection = _mainConnection

    Try
      oCommand.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      oCommand.Parameters.AddWithValue("@DrugItemID", _drugItemID)
      oCommand.Parameters.AddWithValue("@ClassID", _classID)
      oCommand.Parameters.AddWithValue("@tariffSchemeID", _tariffSchemeID)
      oCommand.Parameters.AddWithValue("@StandardUnitPrice", _standardUnitPrice)
      oCommand.Parameters.AddWithValue("@unitMargin", _unitMargin)
      oCommand.Parameters.AddWithValue("@MarginGroupID", _marginGroupID)
      oCommand.Parameters.AddWithValue("@UserIDUpdate", _UserIDUpdate)

      _mainConnection.Open()
      oCommand.ExecuteNonQuery()

      Return True
    Catch ex As Exception
      ExceptionManager.Publish(ex)
    Finally
      _mainConnection.Close()
      oCommand.Dispose()
    End Try
  End Function

  Public Overrides Function Delete() As Boolean
    Dim oCommand As New SqlCommand

    oCommand.CommandText = "spDrugTariff_Delete"
    oCommand.CommandType = CommandType.StoredProcedure
    oCommand.Connection = _mainConnection

    Try
      ' Only the book number and the scheme are sent, so DrugItemID and ClassID play no part in
      ' what the procedure removes.
      oCommand.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      oCommand.Parameters.AddWithValue("@tariffSchemeID", _tariffSchemeID)

      _mainConnection.Open()
      oCommand.ExecuteNonQuery()

      Return True
    Catch ex As Exception
      ExceptionManager.Publish(ex)
    Finally
      _mainConnection.Close()
      oCommand.Dispose()
    End Try
  End Function


  Public Overrides Function SelectAll() As DataTable
    Dim oCommand As New SqlCommand
    oCommand.CommandText = "spDrugTariff_SelectAll"
    oCommand.CommandType = CommandType.StoredProcedure

    Dim oReturnValue As New DataTable("spDrugTariff_SelectAll")
    ' The adapter keeps a reference to oCommand, so the Connection assigned after this line is
    ' still the one Fill uses.
    Dim oSqlDataAdapter As New SqlDataAdapter(oCommand)

    oCommand.Connection = _mainConnection

    Try
      _mainConnection.Open()
      oSqlDataAdapter.Fill(oReturnValue)
      Return oReturnValue
    Catch ex As Exception
      ' On failure the function returns Nothing, not an empty table.
      ExceptionManager.Publish(ex)
    Finally
      _mainConnection.Close()
      oCommand.Dispose()
      oSqlDataAdapter.Dispose()
    End Try
  End Function


  ''' <summary>
  ''' Matches on all four key fields, returns the full result table, and also loads its first row
  ''' into this instance.
  ''' </summary>
  Public Overrides Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
    Dim oCommand As New SqlCommand

    oCommand.CommandText = "spDrugTariff_SelectOne"
    oCommand.CommandType = CommandType.StoredProcedure

    Dim oReturnValue As New DataTable("spDrugTariff_SelectOne")
    Dim oSqlDataAdapter As New SqlDataAdapter(oCommand)

    oCommand.Connection = _mainConnection

    Try

      oCommand.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      oCommand.Parameters.AddWithValue("@DrugItemID", _drugItemID)
      oCommand.Parameters.AddWithValue("@ClassID", _classID)
      oCommand.Parameters.AddWithValue("@tariffSchemeID", _tariffSchemeID)

      _mainConnection.Open()
      oSqlDataAdapter.Fill(oReturnValue)

      ' With zero rows the fields keep their earlier values and an empty table is returned. With
      ' several rows, only the first is copied.
      If oReturnValue.Rows.Count > 0 Then
        ' A DBNull in any column below fails the implicit conversion. Control then jumps to the
        ' Catch, the fields assigned before it keep their new values, and the method returns
        ' Nothing.
        _ServiceTariffBookNo = oReturnValue.Rows(0)("ServiceTariffBookNo")
        _drugItemID = oReturnValue.Rows(0)("DrugItemID")
        _classID = oReturnValue.Rows(0)("ClassID")
        _tariffSchemeID = oReturnValue.Rows(0)("TariffSchemeID")
        _standardUnitPrice = oReturnValue.Rows(0)("StandardUnitPrice")
        _unitMargin = oReturnValue.Rows(0)("unitMargin")
        _marginGroupID = oReturnValue.Rows(0)("MarginGroupID")
        _UserIDInsert = oReturnValue.Rows(0)("UserIDInsert")
        _UserIDUpdate = oReturnValue.Rows(0)("UserIDUpdate")
        _InsertDate = oReturnValue.Rows(0)("InsertDate")
        _UpdateDate = oReturnValue.Rows(0)("UpdateDate")
      End If

      Return oReturnValue
    Catch ex As Exception
      ExceptionManager.Publish(ex)
    Finally
      _mainConnection.Close()
      oCommand.Dispose()
      oSqlDataAdapter.Dispose()
    End Try
  End Function
  Public Function SelectByServiceTariffBookNo() As DataTable
    Dim oCommand As New SqlCommand

    ' A text query rather than a procedure. It returns every row for the book and scheme, whatever
    ' the drug or class.
    oCommand.CommandText = "SELECT * FROM DrugTariff WHERE ServiceTariffBookNo=@ServiceTariffBookNo AND TariffSchemeID=@TariffSchemeID"
    oCommand.CommandType = CommandType.Text

    Dim oReturnValue As New DataTable("spDrugTariff_SelectByServiceTariffBookNo")
    Dim oSqlDataAdapter As New SqlDataAdapter(oCommand)

    oCommand.Connection = _mainConnection

    Try

      oCommand.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      oCommand.Parameters.AddWithValue("@tariffSchemeID", _tariffSchemeID)

      _mainConnection.Open()
      oSqlDataAdapter.Fill(oReturnValue)

      Return oReturnValue
    Catch ex As Exception
      ExceptionManager.Publish(ex)
    Finally
      _mainConnection.Close()
      oCommand.Dispose()
      oSqlDataAdapter.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Works only from its arguments: no instance field is read or changed. It returns Object, which
  ''' is a boxed True on success and Nothing after a published exception.
  ''' </summary>
  Public Function CreateUpdateDrugTariff(ByVal TempServiceTariffBookNo As String, ByVal ServiceTariffBookNo As String, ByVal ClassID As String, ByVal IsTariffInPct As Boolean, ByVal Tariff As Decimal, ByVal UserIDInsert As String) As Object
    Dim oCommand As New SqlCommand

    oCommand.CommandText = "spCreateUpdateDrugTariff"
    oCommand.CommandType = CommandType.StoredProcedure
    oCommand.Connection = _mainConnection

    Try
      ' The parameter names must match the procedure's declared names exactly as written.
      oCommand.Parameters.AddWithValue("@TempServiceTarffBookNo", TempServiceTariffBookNo)
      oCommand.Parameters.AddWithValue("@ServiceTariffBookNo", ServiceTariffBookNo)
      oCommand.Parameters.AddWithValue("@ClassID", ClassID)
      oCommand.Parameters.AddWithValue("@IsTariffInPct", IsTariffInPct)
      oCommand.Parameters.AddWithValue("@Tariff", Tariff)
      oCommand.Parameters.AddWithValue("@UserIDInsert", UserIDInsert)

      _mainConnection.Open()
      oCommand.ExecuteNonQuery()

      Return True
    Catch ex As Exception
      ExceptionManager.Publish(ex)
    Finally
      _mainConnection.Close()
      oCommand.Dispose()
    End Try
  End Function



#End Region

#Region "Property"
  ''' <summary>
  ''' ServiceTariffBookNo and TariffSchemeID are the pair that Delete and
  ''' SelectByServiceTariffBookNo filter on.
  ''' </summary>
  Private _ServiceTariffBookNo As String
  Private _tariffSchemeID As String

  Private _drugItemID As String
  Private _classID As String
  Private _marginGroupID As String
  Private _standardUnitPrice As Decimal
  Private _unitMargin As Decimal

  Private _UserIDInsert As String
  Private _UserIDUpdate As String
  ''' <summary>
  ''' Filled only by SelectOne. Insert and Update never send these dates.
  ''' </summary>
  Private _InsertDate As Date
  Private _UpdateDate As Date

  Public Property ServiceTariffBookNo() As String
    Get
      Return _ServiceTariffBookNo
    End Get
    Set(ByVal Value As String)
      _ServiceTariffBookNo = Value
    End Set
  End Property

  Public Property DrugItemID() As String
    Get
      Return _drugItemID
    End Get
    Set(ByVal Value As String)
      _drugItemID = Value
    End Set
  End Property

  Public Property ClassID() As String
    Get
      Return _classID
    End Get
    Set(ByVal Value As String)
      _classID = value
    End Set
  End Property

  Public Property TariffSchemeID() As String
    Get
      ' VB names are case-insensitive, so _TariffSchemeID is the same field as _tariffSchemeID
      ' declared above.
      Return _TariffSchemeID
    End Get
    Set(ByVal Value As String)
      _TariffSchemeID = Value
    End Set
  End Property

  Public Property StandardUnitPrice() As Decimal
    Get
      Return _standardUnitPrice
    End Get
    Set(ByVal Value As Decimal)
      _standardUnitPrice = Value
    End Set
  End Property

  Public Property UnitMargin() As Decimal
    Get
      Return _unitMargin
    End Get
    Set(ByVal Value As Decimal)
      _unitMargin = Value
    End Set
  End Property

  Public Property MarginGroupID() As String
    Get
      Return _marginGroupID
    End Get
    Set(ByVal Value As String)
      _marginGroupID = Value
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

  Public Property InsertDate() As Date
    Get
      Return _InsertDate
    End Get
    Set(ByVal Value As Date)
      _InsertDate = Value
    End Set
  End Property

  Public Property UpdateDate() As Date
    Get
      Return _UpdateDate
    End Get
    Set(ByVal Value As Date)
      _UpdateDate = Value
    End Set
  End Property
#End Region

End Class
