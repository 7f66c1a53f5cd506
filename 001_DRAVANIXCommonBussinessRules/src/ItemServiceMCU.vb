Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports DRAVANIX.Medinfras.Common
Imports DRAVANIX.Medinfras.Common.Service
Imports DRAVANIX.Medinfras.Common.Audit

''' <summary>
''' Maps one row of the MCU service tariff table to private fields and moves it to and from SQL
''' Server through stored procedures on the inherited _mainConnection. Every data method opens that
''' connection itself and closes it in Finally, so it must not already be open when a method is
''' called. On any exception the error goes to ExceptionManager.Publish, and the function ends
''' without a Return, so the caller gets False or Nothing instead of an exception.
''' </summary>
Public Class ItemServiceMCU
    Inherits BRInteractionBase

#Region " Data Member " 
    ''' <summary>
    ''' Key of the record. Delete and all three SelectOne variants send only this value, and a
    ''' SelectOne that finds a row overwrites it with the key of the loaded row.
    ''' </summary>
    Private _KdLayan As String

    Private _NmLayan As String

    ''' <summary>
    ''' Held as a plain Decimal, while the public property exposes SqlDecimal and converts in both
    ''' directions.
    ''' </summary>
    Private _DiscMember As Decimal

    Private _LayanVar As Boolean

    Private _LayanDiskon As Boolean

    Private _TarifAkumulasi As Boolean

    Private _Aktif As Boolean

    Private _Pasien As Boolean
#End Region

#Region " Method Constructor "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only this overload sets the inherited ConnectionString; the parameterless one sets nothing.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        Me.ConnectionString = strConnectionString
    End Sub
#End Region

#Region "Inherited Methods"
    ''' <summary>
    ''' Sends all eight fields, with parameter types inferred by AddWithValue from the field types,
    ''' so the fields must be filled by the setters or a prior SelectOne first. ExecuteNonQuery's
    ''' row count is ignored, so True means only that the procedure ran without error.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim cmd As New SqlCommand()
        cmd.CommandText = "spmcu_tarifpelayanan_insert"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.AddWithValue("@kdlayan", _KdLayan)
            cmd.Parameters.AddWithValue("@nmlayan", _NmLayan)
            cmd.Parameters.AddWithValue("@DiscMember", _DiscMember)
            cmd.Parameters.AddWithValue("@layanvar", _LayanVar)
            cmd.Parameters.AddWithValue("@layandiskon", _LayanDiskon)
            cmd.Parameters.AddWithValue("@tarifakumulasi", _TarifAkumulasi)
            cmd.Parameters.AddWithValue("@Aktif", _Aktif)
            cmd.Parameters.AddWithValue("@Pasien", _Pasien)
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' After publishing, control leaves the Try and falls off the end of the function,
            ' which in VB returns the default False.
            Call ExceptionManager.Publish(ex)
        Finally
            ' Finally runs after Return True as well as after a caught exception, so the
            ' connection is closed on both paths.
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sends the same eight parameters as Insert, so a change to the parameter list has to be made
    ''' in both methods.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim cmd As New SqlCommand()
        cmd.CommandText = "spmcu_tarifpelayanan_update"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.AddWithValue("@kdlayan", _KdLayan)
            cmd.Parameters.AddWithValue("@nmlayan", _NmLayan)
            cmd.Parameters.AddWithValue("@DiscMember", _DiscMember)
            cmd.Parameters.AddWithValue("@layanvar", _LayanVar)
            cmd.Parameters.AddWithValue("@layandiskon", _LayanDiskon)
            cmd.Parameters.AddWithValue("@tarifakumulasi", _TarifAkumulasi)
            cmd.Parameters.AddWithValue("@Aktif", _Aktif)
            cmd.Parameters.AddWithValue("@Pasien", _Pasien)
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Call ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlCommand()
        cmd.CommandText = "spmcu_tarifpelayanan_delete"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.AddWithValue("@kdlayan", _KdLayan)
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Call ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole result of the select-all procedure in a table named tarifpelayanan and
    ''' changes no field. On failure it returns Nothing, so callers have to check the result before
    ''' using it.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmd As New SqlCommand
        cmd.CommandText = "spmcu_tarifpelayanan_selectall"
        cmd.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("tarifpelayanan")
        Dim adapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try
            _mainConnection.Open()
            adapter.Fill(myData)
            Return myData
        Catch ex As Exception
            Call ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            adapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' recStatus picks one of three procedures, and each receives the current KdLayan. A call that
    ''' finds a row replaces KdLayan with that row's key, so the next call starts from there. For
    ''' example, calling SelectOne(NextRecord) twice sends the original key first, then the key of
    ''' the row the first call loaded.
    ''' </summary>
    Public Overrides Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
        Dim cmd As New SqlCommand
        Select Case recStatus
            Case DRAVANIXRecStatus.CurrentRecord : cmd.CommandText = "spmcu_tarifpelayanan_selectone"
            Case DRAVANIXRecStatus.NextRecord : cmd.CommandText = "spmcu_tarifpelayanan_selectoneNext"
            Case DRAVANIXRecStatus.PreviousRecord : cmd.CommandText = "spmcu_tarifpelayanan_selectonePrev"
        End Select
        cmd.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("tarifpelayanan")
        Dim adapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.AddWithValue("@kdlayan", _KdLayan)
            _mainConnection.Open()
            adapter.Fill(myData)
            ' With no rows the fields keep their earlier values and an empty table is returned, so
            ' an empty result does not clear the object.
            If myData.Rows.Count > 0 Then
                ' Columns are converted implicitly to the field types. A DBNull in any column
                ' makes the conversion fail, the method returns Nothing, and the fields assigned
                ' before that column already hold the new row's values.
                _KdLayan = myData.Rows(0).Item("kdlayan")
                _NmLayan = myData.Rows(0).Item("nmlayan")
                _DiscMember = myData.Rows(0).Item("DiscMember")
                _LayanVar = myData.Rows(0).Item("layanvar")
                _LayanDiskon = myData.Rows(0).Item("layandiskon")
                _TarifAkumulasi = myData.Rows(0).Item("tarifakumulasi")
                _Aktif = myData.Rows(0).Item("Aktif")
                _Pasien = myData.Rows(0).Item("Pasien")
            End If
            Return myData
        Catch ex As Exception
            Call ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            adapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Filters by the tariff book number passed in rather than by any field, and leaves the
    ''' object's state unchanged.
    ''' </summary>
    Public Function SelectAll_Aktif(ByVal _ServiceTariffBookNo As String) As DataTable
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[spmcu_tarifpelayanan_selectall_aktif]"
        cmd.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("tarifpelayanan")
        Dim adapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            _mainConnection.Open()
            adapter.Fill(myData)
            Return myData
        Catch ex As Exception
            Call ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            adapter.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Passes the tariff book number and the first and last record numbers straight to the paging
    ''' procedure. No range check is made here, so how a pair such as 1 and 20 is read, and what a
    ''' reversed pair returns, is decided by the procedure.
    ''' </summary>
    Public Function SelectWithPaging(ByVal _ServiceTariffBookNo As String, _firstRecordNo As Integer, _lastRecordNo As Integer) As DataTable
        Dim cmd As New SqlCommand
        cmd.CommandText = "spGetMCUItemWithPaging"
        cmd.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("spGetMCUItemWithPaging")
        Dim adapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.AddWithValue("@ServiceTariffBookNo", _ServiceTariffBookNo)
            cmd.Parameters.AddWithValue("@firstRecordNo", _firstRecordNo)
            cmd.Parameters.AddWithValue("@lastRecordNo", _lastRecordNo)
            _mainConnection.Open()
            adapter.Fill(myData)
            Return myData
        Catch ex As Exception
            Call ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            adapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The trimmed condition is appended after "SELECT * FROM mcu_tarifpelayanan WHERE " and run as
    ''' plain text, so it must be a complete SQL predicate.
    ''' </summary>
    Public Function SelectAll_ByCustomCondition(ByVal _condition As String) As DataTable
        Dim cmd As New SqlCommand
        cmd.CommandText = "SELECT * FROM mcu_tarifpelayanan WHERE " + _condition.Trim
        cmd.CommandType = CommandType.Text
        Dim myData As New DataTable("mcutarifpelayananByCustomCondition")
        Dim adapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try
            _mainConnection.Open()
            adapter.Fill(myData)
            Return myData
        Catch ex As Exception
            Call ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            adapter.Dispose()
        End Try
    End Function
#End Region

#Region " Properties Constructor "
    Public Property KdLayan() As String
        Get
            Return _KdLayan
        End Get
        Set(ByVal Value As String)
            _KdLayan = Value
        End Set
    End Property

    Public Property NmLayan() As String
        Get
            Return _NmLayan
        End Get
        Set(ByVal Value As String)
            _NmLayan = Value
        End Set
    End Property

    ''' <summary>
    ''' Converts between the Decimal field and SqlDecimal on every get and set.
    ''' </summary>
    Public Property DiscMember() As SqlTypes.SqlDecimal
        Get
            Return _DiscMember
        End Get
        Set(ByVal Value As SqlTypes.SqlDecimal)
            _DiscMember = Value
        End Set
    End Property

    Public Property LayanVar() As Boolean
        Get
            Return _LayanVar
        End Get
        Set(ByVal Value As Boolean)
            _LayanVar = Value
        End Set
    End Property

    Public Property LayanDiskon() As Boolean
        Get
            Return _LayanDiskon
        End Get
        Set(ByVal Value As Boolean)
            _LayanDiskon = Value
        End Set
    End Property

    Public Property TarifAkumulasi() As Boolean
        Get
            Return _TarifAkumulasi
        End Get
        Set(ByVal Value As Boolean)
            _TarifAkumulasi = Value
        End Set
    End Property

    Public Property Aktif() As Boolean
        Get
            Return _Aktif
        End Get
        Set(ByVal Value As Boolean)
            _Aktif = Value
        End Set
    End Property

    Public Property Pasien() As Boolean
        Get
            Return _Pasien
        End Get
        Set(ByVal Value As Boolean)
            _Pasien = Value
        End Set
    End Property
#End Region

End Class
