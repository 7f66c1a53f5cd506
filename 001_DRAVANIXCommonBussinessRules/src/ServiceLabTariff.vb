' Maps a laboratory service tariff record onto stored procedures and one parameterized query. The
' record is keyed by tariff book number, lab service item, class and tariff scheme, and carries a
' base and unit price plus audit fields. Callers set the properties, then Insert, Update or Delete
' send the private fields as parameters, while SelectOne copies the first returned row back into
' them. Each data method opens the shared _mainConnection just before running and closes it in
' Finally. Any exception is published through ExceptionManager and turned into the return type's
' default, and CreateUpdateServiceLabTariff takes its values as arguments instead of fields.
Imports System
Imports System.Data
Imports DRAVANIX.Medinfras.Common
Imports System.Data.SqlClient
 
Public Class ServiceLabTariff
  Inherits BRInteractionBase

#Region " Class Member Declarations "
  ''' <summary>
  ''' Four-part key: SelectOne uses all four, while Delete and SelectByServiceTariffBookNo use only
  ''' the book number and the tariff scheme.
  ''' </summary>
  Private _ServiceTariffBookNo, _ServiceItemLabID, _classID, _tariffSchemeID As String
  ''' <summary>
  ''' Both prices are sent by Insert and Update and overwritten by SelectOne from the row it reads.
  ''' </summary>
  Private _basePrice, _unitPrice As Decimal
  Private _UserIDInsert, _UserIDUpdate As String
  ''' <summary>
  ''' Set only by SelectOne from the row's audit columns; none of the write methods sends them.
  ''' </summary>
  Private _InsertDate, _UpdateDate As DateTime
#End Region

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Passes the string to the inherited ConnectionString member; with the parameterless
  ''' constructor, it must be set before any data method is called.
  ''' </summary>
  Public Sub New(ByVal strConnectionString As String)
    ConnectionString = strConnectionString
  End Sub

#Region " Insert "
  ''' <summary>
  ''' Sends all four key fields, both prices and both user IDs to spServiceLabTariff_Insert,
  ''' returning True after ExecuteNonQuery. If anything throws, the exception is published and the
  ''' function falls through to return False.
  ''' </summary>
  Public Overrides Function Insert() As Boolean
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spServiceLabTariff_Insert"
    cmdToExecute.CommandType = CommandType.StoredProcedure
    cmdToExecute.Connection = _mainConnection
    Try
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@ServiceItemLabID", _ServiceItemLabID)
      cmdToExecute.Parameters.AddWithValue("@ClassID", _classID)
      cmdToExecute.Parameters.AddWithValue("@TariffSchemeID", _tariffSchemeID)
      cmdToExecute.Parameters.AddWithValue("@BasePrice", _basePrice)
      cmdToExecute.Parameters.AddWithValue("@UnitPrice", _unitPrice)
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
#End Region

#Region " Update "
  ''' <summary>
  ''' Same as Insert but without UserIDInsert, so the recorded inserting user is not resent; success
  ''' and failure are reported the same way.
  ''' </summary>
  Public Overrides Function Update() As Boolean
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spServiceLabTariff_Update"
    cmdToExecute.CommandType = CommandType.StoredProcedure
    cmdToExecute.Connection = _mainConnection
    Try
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@ServiceItemLabID", _ServiceItemLabID)
      cmdToExecute.Parameters.AddWithValue("@ClassID", _classID)
      cmdToExecute.Parameters.AddWithValue("@TariffSchemeID", _tariffSchemeID)
      cmdToExecute.Parameters.AddWithValue("@BasePrice", _basePrice)
      cmdToExecute.Parameters.AddWithValue("@UnitPrice", _unitPrice)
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
  ''' Sends only the book number and tariff scheme, not ServiceItemLabID or ClassID, so the
  ''' procedure decides from these two values which rows it removes.
  ''' </summary>
  Public Overrides Function Delete() As Boolean
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spServiceLabTariff_Delete"
    cmdToExecute.CommandType = CommandType.StoredProcedure
    cmdToExecute.Connection = _mainConnection

    Try
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@TariffSchemeID", _tariffSchemeID)

      _mainConnection.Open()
      cmdToExecute.ExecuteNonQuery()
      Return True
    Catch ex As Exception
      ExceptionManager.Publish(ex)
    Finally
      ' Runs on every path, including after the Return, so the shared connection is closed before
      ' the next method opens it again.
      _mainConnection.Close()
      cmdToExecute.Dispose()
    End Try
  End Function
#End Region

#Region " Select One "
  ''' <summary>
  ''' Reads every row from spServiceLabTariff_SelectAll into a table named after the procedure. The
  ''' instance fields are untouched, and Nothing comes back on failure.
  ''' </summary>
  Public Overrides Function SelectAll() As DataTable
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spServiceLabTariff_SelectAll"
    cmdToExecute.CommandType = CommandType.StoredProcedure
    Dim dt As DataTable = New DataTable(cmdToExecute.CommandText)
    ' The adapter holds this command object, so assigning Connection afterwards still applies when
    ' Fill runs.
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
  ''' Looks up by all four key fields, and when rows come back, only the first is copied into the
  ''' fields. With none, the fields keep their prior values and an empty table is returned.
  ''' </summary>
  Public Overrides Function SelectOne(Optional ByVal recStatus As Common.DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spServiceLabTariff_SelectOne"
    cmdToExecute.CommandType = CommandType.StoredProcedure
    Dim dt As DataTable = New DataTable(cmdToExecute.CommandText)
    Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
    cmdToExecute.Connection = _mainConnection
    Try
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@ServiceItemLabID", _ServiceItemLabID)
      cmdToExecute.Parameters.AddWithValue("@ClassID", _classID)
      cmdToExecute.Parameters.AddWithValue("@TariffSchemeID", _tariffSchemeID)
      _mainConnection.Open()
      adapter.Fill(dt)
      ' The row's values are converted implicitly into typed fields, so a DBNull column throws
      ' here; the exception is published and the method returns Nothing.
      If dt.Rows.Count > 0 Then
        _ServiceTariffBookNo = dt.Rows(0)("ServiceTariffBookNo")
        _ServiceItemLabID = dt.Rows(0)("ServiceItemLabID")
        _classID = dt.Rows(0)("ClassID")
        _tariffSchemeID = dt.Rows(0)("TariffSchemeID")
        _basePrice = dt.Rows(0)("BasePrice")
        _unitPrice = dt.Rows(0)("UnitPrice")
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
  ''' Inline parameterized query that filters on book number and tariff scheme together, leaving the
  ''' fields unchanged. With ServiceItemLabID and ClassID unset it still matches rows, because only
  ''' these two bound values are used, so many items and classes can come back.
  ''' </summary>
  Public Function SelectByServiceTariffBookNo() As DataTable
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "SELECT * FROM ServiceLabTariff WHERE ServiceTariffBookNo=@ServiceTariffBookNo AND tariffSchemeID=@TariffSchemeID"
    cmdToExecute.CommandType = CommandType.Text
    Dim dt As DataTable = New DataTable("spServiceLabTariff_SelectByServiceTariffBookNo")
    Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
    cmdToExecute.Connection = _mainConnection
    Try
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@TariffSchemeID", _tariffSchemeID)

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

  ''' <summary>
  ''' Always calls spCreateUpdateServiceLabTariff with its six arguments, unlike ServiceCost, which
  ''' picks among five procedures. The instance fields are neither read nor changed, and how
  ''' IsTariffInPct and Tariff are applied is up to the procedure.
  ''' </summary>
  Public Function CreateUpdateServiceLabTariff(ByVal TempServiceTariffBookNo As String, ByVal ServiceTariffBookNo As String, ByVal ClassID As String, ByVal IsTariffInPct As Boolean, ByVal Tariff As Decimal, ByVal UserIDInsert As String) As Object
    Dim cmdToExecute As SqlCommand = New SqlCommand
    cmdToExecute.CommandText = "spCreateUpdateServiceLabTariff"
    cmdToExecute.CommandType = CommandType.StoredProcedure
    cmdToExecute.Connection = _mainConnection
    Try
      cmdToExecute.Parameters.AddWithValue("@TempServiceTarffBookNo", TempServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@ServiceTariffBookNo", ServiceTariffBookNo)
      cmdToExecute.Parameters.AddWithValue("@ClassID", ClassID)
      cmdToExecute.Parameters.AddWithValue("@IsTariffInPct", IsTariffInPct)
      cmdToExecute.Parameters.AddWithValue("@Tariff", Tariff)
      cmdToExecute.Parameters.AddWithValue("@UserIDInsert", UserIDInsert)

      _mainConnection.Open()
      cmdToExecute.ExecuteNonQuery()
      ' True is returned boxed as Object; a published exception makes the function return Nothing.
      Return True
    Catch ex As Exception
      ExceptionManager.Publish(ex)
    Finally
      _mainConnection.Close()
      cmdToExecute.Dispose()
    End Try
  End Function

#Region "Selection Function"
  ''' <summary>
  ''' Plain properties with no validation; values go to the procedures as set, and SelectOne
  ''' overwrites them after a successful lookup.
  ''' </summary>
  Public Property ServiceTariffBookNo() As String
    Get
      Return _ServiceTariffBookNo
    End Get
    Set(ByVal Value As String)
      _ServiceTariffBookNo = Value
    End Set
  End Property
  Public Property ServiceItemLabID() As String
    Get
      Return _ServiceItemLabID
    End Get
    Set(ByVal Value As String)
      _ServiceItemLabID = Value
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
  Public Property TariffSchemeID() As String
    Get
      Return _tariffSchemeID
    End Get
    Set(ByVal Value As String)
      _tariffSchemeID = Value
    End Set
  End Property
  Public Property BasePrice() As Decimal
    Get
      Return _basePrice
    End Get
    Set(ByVal Value As Decimal)
      _basePrice = Value
    End Set
  End Property
  Public Property UnitPrice() As Decimal
    Get
      Return _unitPrice
    End Get
    Set(ByVal Value As Decimal)
      _unitPrice = Value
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
