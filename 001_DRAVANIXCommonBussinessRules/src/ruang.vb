' Stores and queries ruang records and their dated capacity rows through SQL Server stored
' procedures. Callers set the properties first, and those fields supply every parameter. Each
' command method builds a fresh SqlCommand on the inherited _mainConnection, opens the connection,
' runs one procedure and closes it again in Finally, so no call leaves the connection open for the
' next. Write methods return a Boolean and publish any exception through ExceptionManager instead
' of rethrowing it. Select methods return a filled DataTable, or Nothing after a published
' failure, so callers must check the result before using it.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

''' <summary>
''' Holds one ruang row in SqlTypes fields. Fields that are never assigned stay Null and are sent to
''' the procedures as database NULL, even where the matching property setter would reject Null.
''' </summary>
Public Class ruang
    Inherits BRInteractionBase

#Region " Class Member Declarations "
    Private _kdruang, _nmruang As SqlString
    Private _kdlayan, _kdgudang, _kdgudangLG, _kdlokasi, _kdlokasiLG, _kdgedung, _lantai As SqlString
    ''' <summary>
    ''' The two lock flags have no Null check in their setters, unlike _indikator and _aktif.
    ''' </summary>
    Private _indikator, _aktif, _locklokasifm, _locklokasilg As SqlBoolean
    ''' <summary>
    ''' Sent as decimal(5,2), so it carries at most three integer digits and two decimals, for
    ''' example 125.50.
    ''' </summary>
    Private _markup As SqlDecimal
    ''' <summary>
    ''' _kapasitas and _tglberlaku are read only by the _Kapasitas methods. In Delete_Kapasitas,
    ''' _tglberlaku and _kdruang together select the row.
    ''' </summary>
    Private _kapasitas As SqlInt32
    Private _tglberlaku As SqlDateTime
    ''' <summary>
    ''' A plain String rather than a SqlTypes value, so it is unset as Nothing, not SqlString.Null.
    ''' </summary>
    Private _UrlPrint As String
    ''' <summary>
    ''' Supplies the group code that Insert and Update send. It is created in init, so it is Nothing
    ''' only if a caller assigns Nothing through the RuangGroup property.
    ''' </summary>
    Private _GroupRuang As RuangGroup
    ''' <summary>
    ''' Kept apart from _GroupRuang.KdGroupRuang and read only by the two group-filtered selects.
    ''' Setting one of them never updates the other.
    ''' </summary>
    Private _KdGroupRuang As SqlString
    ''' <summary>
    ''' Both constructors call this, so Insert and Update can dereference _GroupRuang without a Null
    ''' check.
    ''' </summary>
    Private Sub init()
        _GroupRuang = New RuangGroup
    End Sub

#End Region

#Region " Class Constructor "
    ''' <summary>
    '''    Initializes a new instance of the <see cref="ruang" /> class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        init()
    End Sub
    ''' <summary>
    ''' No explicit MyBase.New here, but VB still runs the parameterless base constructor before
    ''' this body. The connection string is assigned before init, and init does not use it.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        Me.ConnectionString = strConnectionString
        init()
    End Sub
#End Region

#Region " Class Method Insert, Update, Delete, ChangeStatus, Select One and All "
    ''' <summary>
    ''' Sends all sixteen ruang columns to sprs_ruang_insert. It returns True only when
    ''' ExecuteNonQuery completes, and the affected-row count is ignored.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        ' Starts as False and is set only after the procedure runs, so any exception leaves the
        ' result False.
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_ruang_insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            ' In this constructor the source-column and DataRowVersion arguments matter only when
            ' an adapter maps DataRows, which never happens here. Only the name, type, size,
            ' precision, scale and value take effect.
            cmdToExecute.Parameters.Add(New SqlParameter("@kdruang", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdruang))
            cmdToExecute.Parameters.Add(New SqlParameter("@nmruang", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _nmruang))
            cmdToExecute.Parameters.Add(New SqlParameter("@indikator", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _indikator))
            cmdToExecute.Parameters.Add(New SqlParameter("@aktif", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _aktif))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdlayan", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdlayan))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdgudang", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdgudang))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdlokasi", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdlokasi))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdgedung", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdgedung))
            cmdToExecute.Parameters.Add(New SqlParameter("@lantai", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _lantai))
            ' Precision 5 and scale 2 must match the procedure's decimal parameter. Otherwise
            ' values such as 999.99 could be rejected or rescaled.
            cmdToExecute.Parameters.Add(New SqlParameter("@markup", SqlDbType.Decimal, 5, ParameterDirection.Input, False, CType(5, Byte), CType(2, Byte), "", DataRowVersion.Proposed, _markup))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdgudangLG", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdgudangLG))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdlokasiLG", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdlokasiLG))
            cmdToExecute.Parameters.Add(New SqlParameter("@locklokasifm", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _locklokasifm))
            cmdToExecute.Parameters.Add(New SqlParameter("@locklokasilg", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _locklokasilg))
            ' No SqlDbType is given, so the type is inferred from the String value, unlike the
            ' explicitly typed parameters around it.
            cmdToExecute.Parameters.Add(New SqlParameter("@UrlPrint", _UrlPrint))
            ' The code comes from the RuangGroup object, not from the KdGroupRuang property. If
            ' RuangGroup is Nothing, this line throws inside the Try, and Insert publishes the
            ' error and returns False.
            cmdToExecute.Parameters.Add(New SqlParameter("@kdGroupRuang", SqlDbType.NVarChar, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", _
             DataRowVersion.Proposed, Me._GroupRuang.KdGroupRuang))
            ' The connection opens only after every parameter is built, so a failure while
            ' building parameters never opens it.
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            IsSuccess = True
        Catch ex As Exception
            ' The exception is published and swallowed. The caller learns of the failure only
            ' through the False return.
            ExceptionManager.Publish(ex)
        Finally
            ' Runs even when Open itself failed, because Close on an already closed SqlConnection
            ' does nothing.
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
        Return IsSuccess
    End Function
    ''' <summary>
    ''' Adds one dated capacity row for _kdruang. The parameter types are inferred from the SqlTypes
    ''' values: NVarChar, DateTime and Int.
    ''' </summary>
    Public Function Insert_Kapasitas() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand

        cmdToExecute.CommandText = "sprs_kapasitasruang_insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdruang", _kdruang))
            ' An unset _tglberlaku is Null here and reaches the procedure as NULL.
            cmdToExecute.Parameters.Add(New SqlParameter("@tglBerlaku", _tglberlaku))
            cmdToExecute.Parameters.Add(New SqlParameter("@Kapasitas", _kapasitas))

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
    Public Overrides Function Update() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_ruang_update"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdruang", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdruang))
            cmdToExecute.Parameters.Add(New SqlParameter("@nmruang", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _nmruang))
            cmdToExecute.Parameters.Add(New SqlParameter("@indikator", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _indikator))
            cmdToExecute.Parameters.Add(New SqlParameter("@aktif", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _aktif))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdlayan", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdlayan))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdgudang", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdgudang))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdlokasi", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdlokasi))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdgedung", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdgedung))
            cmdToExecute.Parameters.Add(New SqlParameter("@lantai", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _lantai))
            cmdToExecute.Parameters.Add(New SqlParameter("@markup", SqlDbType.Decimal, 5, ParameterDirection.Input, False, CType(5, Byte), CType(2, Byte), "", DataRowVersion.Proposed, _markup))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdgudangLG", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdgudangLG))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdlokasiLG", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdlokasiLG))
            cmdToExecute.Parameters.Add(New SqlParameter("@locklokasifm", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _locklokasifm))
            cmdToExecute.Parameters.Add(New SqlParameter("@locklokasilg", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _locklokasilg))
            cmdToExecute.Parameters.Add(New SqlParameter("@UrlPrint", _UrlPrint))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdGroupRuang", SqlDbType.NVarChar, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", _
             DataRowVersion.Proposed, Me._GroupRuang.KdGroupRuang))
            _mainConnection.Open()
            ' The affected-row count is not checked, so an update for a kdruang that matches
            ' nothing still returns True.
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
    ''' Sends the same three values as Insert_Kapasitas. Which row changes is decided by the
    ''' procedure from kdruang and tglBerlaku.
    ''' </summary>
    Public Function Update_Kapasitas() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand

        cmdToExecute.CommandText = "sprs_kapasitasruang_Update"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdruang", _kdruang))
            cmdToExecute.Parameters.Add(New SqlParameter("@tglBerlaku", _tglberlaku))
            cmdToExecute.Parameters.Add(New SqlParameter("@Kapasitas", _kapasitas))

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
    ''' Only _kdruang is sent, so every other field is ignored. As with Update, a key that matches
    ''' nothing still returns True.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_ruang_delete"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdruang", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdruang))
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
    ''' Identifies the capacity row by kdruang plus tglBerlaku. _kapasitas is not sent.
    ''' </summary>
    Public Function Delete_Kapasitas() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_kapasitasruang_delete"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdruang", _kdruang))
            cmdToExecute.Parameters.Add(New SqlParameter("@tglBerlaku", _tglberlaku))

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
    ''' Returns every row from sprs_ruang_selectall in a table named "ruang". After an exception the
    ''' Return is skipped and the function ends with Nothing.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim _da As SqlDataAdapter
        cmdToExecute.CommandText = "sprs_ruang_selectall"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim _result As New DataTable("ruang")
        ' The adapter is built before the command gets its connection. This works because the
        ' adapter holds the same command object and only uses it in Fill.
        _da = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            ' The connection is opened explicitly. Fill leaves an already open connection open,
            ' which is why Finally must close it.
            _mainConnection.Open()
            _da.Fill(_result)
            ' Finally runs after the filled table has been chosen as the return value. The
            ' DataTable is disconnected, so closing the connection and disposing the adapter leave
            ' its rows intact.
            Return _result
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            _da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns every capacity row unfiltered, in a table named "Kapasitas". It returns Nothing on a
    ''' published failure.
    ''' </summary>
    Public Function SelectAll_Kapasitas() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim _da As SqlDataAdapter

        cmdToExecute.CommandText = "sprs_kapasitasruang_selectall"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim _result As New DataTable("Kapasitas")
        _da = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            _mainConnection.Open()
            _da.Fill(_result)
            Return _result
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            _da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Filters by the KdGroupRuang property, not by RuangGroup.KdGroupRuang. If that property was
    ''' never set, Null is sent.
    ''' </summary>
    Public Function SelectByGroupRuang() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim _da As SqlDataAdapter
        cmdToExecute.CommandText = "sprs_ruang_SelectByGroupRuang"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim _result As New DataTable("ruang")
        _da = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            ' The Add(String, Object) overload is used here, and it infers the type from the value
            ' the way AddWithValue does.
            cmdToExecute.Parameters.Add("@kdGroupRuang", _KdGroupRuang)
            _mainConnection.Open()
            _da.Fill(_result)
            Return _result
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            _da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Combines the caller's UserGroupID with the KdGroupRuang property. The result table is named
    ''' after the procedure.
    ''' </summary>
    Public Function SelectByUserGroupByGroupRuang(ByVal UserGroupID As String) As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim _da As SqlDataAdapter
        cmdToExecute.CommandText = "sprs_ruang_SelectByUserGroupByGroupRuang"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim _result As New DataTable("sprs_ruang_SelectByUserGroupByGroupRuang")
        _da = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            cmdToExecute.Parameters.AddWithValue("@UserGroupID", UserGroupID)
            cmdToExecute.Parameters.AddWithValue("@kdGroupRuang", _KdGroupRuang)
            _mainConnection.Open()
            _da.Fill(_result)
            Return _result
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            _da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Takes no parameters and ignores every field. It returns Nothing on a published failure.
    ''' </summary>
    Public Function SelectRuangWithPatient() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim _da As SqlDataAdapter
        cmdToExecute.CommandText = "sprs_ruang_selectwithpatient"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim _result As New DataTable("ruangwithpatient")
        _da = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            _mainConnection.Open()
            _da.Fill(_result)
            Return _result
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            _da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Filters only by the given UserGroupID. Both KdGroupRuang and RuangGroup are ignored here.
    ''' </summary>
    Public Function SelectRuangByUserGroupID(ByVal UserGroupID As String) As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        Dim _da As SqlDataAdapter
        cmdToExecute.CommandText = "sprs_ruang_selectbyusergroupid"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim _result As New DataTable("sprs_ruang_selectbyusergroupid")
        _da = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            cmdToExecute.Parameters.AddWithValue("@UserGroupID", UserGroupID)
            _mainConnection.Open()
            _da.Fill(_result)
            Return _result
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            _da.Dispose()
        End Try
    End Function
#End Region

#Region " Class Property Declarations "

    ''' <summary>
    ''' The setter rejects Null with ArgumentOutOfRangeException, but the getter still returns Null
    ''' until a value is assigned.
    ''' </summary>
    Public Property KdRuang() As SqlString
        Get
            Return _kdruang
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdRuang", "Kode Ruang can't be NULL")
            Else
                _kdruang = Value
            End If
        End Set
    End Property

    Public Property NmRuang() As SqlString
        Get
            Return _nmruang
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NmRuang", "Nama Ruang can't be NULL")
            Else
                _nmruang = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only Null is rejected, so SqlBoolean.False is a valid value. Aktif below follows the same
    ''' rule.
    ''' </summary>
    Public Property Indikator() As SqlBoolean
        Get
            Return _indikator
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Indikator", "Indikator Can't be Null")
            Else
                _indikator = Value
            End If
        End Set
    End Property

    Public Property Aktif() As SqlBoolean
        Get
            Return _aktif
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Aktif", "Aktif Can't be Null")
            Else
                _aktif = Value
            End If
        End Set
    End Property

    Public Property KdLayan() As SqlString
        Get
            Return _kdlayan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdLayan", "Kode Pelayanan Can't be Null")
            Else
                _kdlayan = Value
            End If
        End Set
    End Property

    Public Property KdGudang() As SqlString
        Get
            Return _kdgudang
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdGudang", "Kode Gudang Can't be Null")
            Else
                _kdgudang = Value
            End If
        End Set
    End Property

    Public Property KdLokasi() As SqlString
        Get
            Return _kdlokasi
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdLokasi", "Kode Lokasi Can't be Null")
            Else
                _kdlokasi = Value
            End If
        End Set
    End Property

    Public Property KdGedung() As SqlString
        Get
            Return _kdgedung
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdGedung", "Kode Gedung Can't be Null")
            Else
                _kdgedung = Value
            End If
        End Set
    End Property

    Public Property Lantai() As SqlString
        Get
            Return _lantai
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Lantai", "Lantai Can't be Null")
            Else
                _lantai = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter checks only for Null. The decimal(5,2) range applies only when Insert or Update
    ''' sends the value.
    ''' </summary>
    Public Property MarkUp() As SqlDecimal
        Get
            Return _markup
        End Get
        Set(ByVal Value As SqlDecimal)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("MarkUp", "Mark Up Can't be Null")
            Else
                _markup = Value
            End If
        End Set
    End Property
    Public Property KdGudangLG() As SqlString
        Get
            Return _kdgudangLG
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdGudangLG", "Kode Gudang Logistik Can't be Null")
            Else
                _kdgudangLG = Value
            End If
        End Set
    End Property
    Public Property KdLokasiLG() As SqlString
        Get
            Return _kdlokasiLG
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdLokasiLG", "Kode Lokasi Logistik Can't be Null")
            Else
                _kdlokasiLG = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Accepts Null, which Insert and Update pass on as a NULL bit. LockLokasiLg behaves the same
    ''' way.
    ''' </summary>
    Public Property LockLokasiFm() As SqlBoolean
        Get
            Return _locklokasifm
        End Get
        Set(ByVal Value As SqlBoolean)
            _locklokasifm = Value
        End Set
    End Property

    Public Property LockLokasiLg() As SqlBoolean
        Get
            Return _locklokasilg
        End Get
        Set(ByVal Value As SqlBoolean)
            _locklokasilg = Value
        End Set
    End Property

    ''' <summary>
    ''' No Null check. This value is read by Insert_Kapasitas, Update_Kapasitas and
    ''' Delete_Kapasitas.
    ''' </summary>
    Public Property TglBerlaku() As SqlDateTime
        Get
            Return _tglberlaku
        End Get
        Set(ByVal Value As SqlDateTime)
            _tglberlaku = Value
        End Set
    End Property
    ''' <summary>
    ''' Any SqlInt32 is accepted, including Null and negative numbers. Only Insert_Kapasitas and
    ''' Update_Kapasitas send it.
    ''' </summary>
    Public Property Kapasitas() As SqlInt32
        Get
            Return _kapasitas
        End Get
        Set(ByVal Value As SqlInt32)
            _kapasitas = Value
        End Set
    End Property
    Public Property UrlPrint() As String
        Get
            Return _UrlPrint
        End Get
        Set(ByVal Value As String)
            _UrlPrint = Value
        End Set
    End Property
    ''' <summary>
    ''' Replacing this object changes the group code that Insert and Update send. Assigning Nothing
    ''' makes both fail and return False.
    ''' </summary>
    Public Property RuangGroup() As RuangGroup
        Get
            Return _GroupRuang
        End Get
        Set(ByVal Value As RuangGroup)
            _GroupRuang = Value
        End Set
    End Property
    ''' <summary>
    ''' Read only by SelectByGroupRuang and SelectByUserGroupByGroupRuang, and independent of
    ''' RuangGroup.KdGroupRuang.
    ''' </summary>
    Public Property KdGroupRuang() As SqlString
        Get
            Return _KdGroupRuang
        End Get
        Set(ByVal Value As SqlString)
            _KdGroupRuang = Value
        End Set
    End Property
#End Region

End Class
