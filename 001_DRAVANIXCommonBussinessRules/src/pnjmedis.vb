' Maintains rows keyed by KdpMedis through insert, update, delete and two select stored
' procedures, carrying the column values in SqlTypes-typed properties. Callers set the properties
' first and then call Insert, Update or Delete, which copy the backing fields into SqlParameters
' at call time; Delete reads only KdpMedis. Most setters reject Null by throwing
' ArgumentOutOfRangeException, while the two lock flags accept any value. Each call opens the
' inherited _mainConnection, runs one procedure and closes the connection in Finally. Errors are
' published through ExceptionManager and reach the caller only as False or Nothing.
Imports DRAVANIX.Medinfras.Common
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Public Class pnjmedis
    Inherits BRInteractionBase

    Public Sub New()
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ' Sets the inherited ConnectionString; with the parameterless constructor the caller must
        ' assign it before any call.
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Sends all thirteen fields to spmd_pnjmedis_insert. Returns True once ExecuteNonQuery
    ''' completes and False when anything in Try threw, so the caller never sees the exception
    ''' itself.
    ''' </summary>
    Public Overrides Function Insert() As Boolean

        Dim retval As Boolean

        Dim sqlCommand As New SqlClient.SqlCommand
        With sqlCommand
            .CommandText = "spmd_pnjmedis_insert"
            .CommandType = CommandType.StoredProcedure

        End With
        sqlCommand.Connection = _mainConnection

        Try
            With sqlCommand.Parameters
                ' Each parameter is Input and flagged non-nullable, with zero precision and scale
                ' and no source column, and it takes its value from the backing field at this
                ' moment. Size limits the string sent, so a 12-character code for this Char 10
                ' parameter is cut to its first 10 characters.
                .Add(New SqlClient.SqlParameter("@kdpmedis", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdpmedis))
                .Add(New SqlClient.SqlParameter("@nmpmedis", SqlDbType.VarChar, 25, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _nmpmedis))
                .Add(New SqlClient.SqlParameter("@inisial", SqlDbType.Char, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _inisial))
                ' The Bit parameter takes the SqlBoolean field; the Aktif setter never stores
                ' Null.
                .Add(New SqlClient.SqlParameter("@aktif", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _aktif))
                .Add(New SqlClient.SqlParameter("@kdaccount", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdaccount))
                .Add(New SqlClient.SqlParameter("@kdgudang", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdgudang))
                .Add(New SqlClient.SqlParameter("@kdlokasi", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdlokasi))
                .Add(New SqlClient.SqlParameter("@kdgudanglg", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdgudanglg))
                .Add(New SqlClient.SqlParameter("@kdlokasilg", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdlokasilg))
                .Add(New SqlClient.SqlParameter("@kdgedung", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdgedung))
                .Add(New SqlClient.SqlParameter("@kdlantai", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdlantai))
                ' The two lock flags are the only fields whose setters allow Null, so a
                ' SqlBoolean.Null stored here reaches the procedure as a database null.
                .Add(New SqlClient.SqlParameter("@locklokasifm", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _locklokasifm))
                .Add(New SqlClient.SqlParameter("@locklokasilg", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _locklokasilg))
            End With
            ' The connection opens only after every parameter is built, so an error while building
            ' parameters never leaves it open; Finally closes it in every case.
            _mainConnection.Open()
            sqlCommand.ExecuteNonQuery()
            ' True means only that no exception occurred; the affected-row count that
            ' ExecuteNonQuery returns is not examined.
            retval = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCommand.Dispose()
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Sends the same thirteen parameters as Insert, to spmd_pnjmedis_update. SqlClient matches
    ''' stored procedure parameters by name, so each name must match the procedure's, and both lists
    ''' must change together when a column is added. Because the row count is not checked, an update
    ''' whose KdpMedis matches no row still returns True.
    ''' </summary>
    Public Overrides Function Update() As Boolean

        Dim retval As Boolean

        Dim sqlCommand As New SqlClient.SqlCommand
        With sqlCommand
            .CommandText = "spmd_pnjmedis_update"
            .CommandType = CommandType.StoredProcedure


        End With
        sqlCommand.Connection = _mainConnection

        Try
            With sqlCommand.Parameters
                .Add(New SqlClient.SqlParameter("@kdpmedis", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdpmedis))
                .Add(New SqlClient.SqlParameter("@nmpmedis", SqlDbType.VarChar, 25, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _nmpmedis))
                .Add(New SqlClient.SqlParameter("@inisial", SqlDbType.Char, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _inisial))
                .Add(New SqlClient.SqlParameter("@aktif", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _aktif))
                .Add(New SqlClient.SqlParameter("@kdaccount", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdaccount))
                .Add(New SqlClient.SqlParameter("@kdgudang", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdgudang))
                .Add(New SqlClient.SqlParameter("@kdlokasi", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdlokasi))
                .Add(New SqlClient.SqlParameter("@kdgudanglg", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdgudanglg))
                .Add(New SqlClient.SqlParameter("@kdlokasilg", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdlokasilg))
                .Add(New SqlClient.SqlParameter("@kdgedung", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdgedung))
                .Add(New SqlClient.SqlParameter("@kdlantai", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdlantai))
                .Add(New SqlClient.SqlParameter("@locklokasifm", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _locklokasifm))
                .Add(New SqlClient.SqlParameter("@locklokasilg", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _locklokasilg))
            End With
            _mainConnection.Open()
            sqlCommand.ExecuteNonQuery()
            retval = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCommand.Dispose()
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Identifies the row by KdpMedis alone, so the other properties need not be set before the
    ''' call. It returns False only when an exception was published, and a key that matches nothing
    ''' still yields True.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim retval As Boolean

        Dim sqlCommand As New SqlClient.SqlCommand
        With sqlCommand
            .CommandText = "spmd_pnjmedis_delete"
            .CommandType = CommandType.StoredProcedure
        End With
        sqlCommand.Connection = _mainConnection

        Try
            With sqlCommand.Parameters
                .Add(New SqlClient.SqlParameter("@kdpmedis", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdpmedis))

            End With
            _mainConnection.Open()
            sqlCommand.ExecuteNonQuery()
            retval = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCommand.Dispose()
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Returns the rows from spmd_pnjmedis_selectall in a table named pnjmedis, or Nothing when the
    ''' query failed. An empty result is an empty table, not Nothing.
    ''' </summary>
    Public Overrides Function SelectAll() As System.Data.DataTable
        Dim retval As DataTable
        Dim sqlCommand As New SqlClient.SqlCommand
        With sqlCommand
            .CommandText = "spmd_pnjmedis_selectall"
            .CommandType = CommandType.StoredProcedure
        End With

        ' Fill adds the columns the procedure returns to this empty table, so the schema comes
        ' from the query.
        Dim dtbData As New DataTable("pnjmedis")
        Dim adapter As New SqlClient.SqlDataAdapter(sqlCommand)
        sqlCommand.Connection = _mainConnection

        Try
            _mainConnection.Open()
            adapter.Fill(dtbData)
            retval = dtbData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCommand.Dispose()
            ' The adapter is disposed after the command, and only after Fill has run, because it
            ' wraps that command.
            adapter.Dispose()
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Follows the same flow as SelectAll against spmd_pnjmedis_selectbyaktif, and sends no
    ''' parameter, so any filtering happens in the procedure. The table has the same name, pnjmedis,
    ''' so callers can't tell the two results apart by name.
    ''' </summary>
    Public Function SelectByAktif() As System.Data.DataTable
        Dim retval As DataTable
        Dim sqlCommand As New SqlClient.SqlCommand
        With sqlCommand
            .CommandText = "spmd_pnjmedis_selectbyaktif"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim dtbData As New DataTable("pnjmedis")
        Dim adapter As New SqlClient.SqlDataAdapter(sqlCommand)
        sqlCommand.Connection = _mainConnection

        Try
            _mainConnection.Open()
            adapter.Fill(dtbData)
            retval = dtbData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCommand.Dispose()
            adapter.Dispose()
        End Try

        Return retval
    End Function


    ''' <summary>
    ''' Key sent by Insert, Update and Delete. Its setter throws on Null, so any value the setter
    ''' stores is non-null.
    ''' </summary>
    Private _kdpmedis As SqlTypes.SqlString
    Public Property KdpMedis() As SqlTypes.SqlString
        Get
            Return _kdpmedis
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            ' IsNull is tested instead of Nothing because SqlString is a structure that can't be
            ' Nothing; SqlString.Null is its null state.
            If value.IsNull Then
                ' The exception is thrown before any assignment, so the field keeps its earlier
                ' value when a Null is rejected.
                Throw New ArgumentOutOfRangeException("KdpMedis", "Kode Ruang can't be NULL")
            Else
                _kdpmedis = value
            End If
        End Set
    End Property

    Private _nmpmedis As SqlTypes.SqlString
    Public Property NmpMedis() As SqlTypes.SqlString
        Get
            Return _nmpmedis
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("NmpMedis", "Nama Ruang can't be NULL")
            Else
                _nmpmedis = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sent as a Char 5 parameter. A 7-character value is cut to its first 5 characters on Insert
    ''' or Update.
    ''' </summary>
    Private _inisial As SqlTypes.SqlString
    Public Property Inisial() As SqlTypes.SqlString
        Get
            Return _inisial
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Inisial", "Indikator Can't be Null")
            Else
                _inisial = value
            End If
        End Set
    End Property

    Private _aktif As SqlTypes.SqlBoolean
    Public Property Aktif() As SqlTypes.SqlBoolean
        Get
            Return _aktif
        End Get
        Set(ByVal value As SqlTypes.SqlBoolean)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Aktif", "Aktif Can't be Null")
            Else
                _aktif = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sent as a Char 10 parameter on Insert and Update only. The same Null check applies.
    ''' </summary>
    Private _kdaccount As SqlTypes.SqlString
    Public Property KdAccount() As SqlTypes.SqlString
        Get
            Return _kdaccount
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdAccount", "Kode Pelayanan Can't be Null")
            Else
                _kdaccount = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The following four codes are each sent as Char 10 parameters by Insert and Update. All four
    ''' setters reject Null in the same way.
    ''' </summary>
    Private _kdgudang As SqlTypes.SqlString
    Public Property KdGudang() As SqlTypes.SqlString
        Get
            Return _kdgudang
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdGudang", "Kode Gudang Can't be Null")
            Else
                _kdgudang = value
            End If
        End Set
    End Property

    Private _kdlokasi As SqlTypes.SqlString
    Public Property KdLokasi() As SqlTypes.SqlString
        Get
            Return _kdlokasi
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdLokasi", "Kode Lokasi Can't be Null")
            Else
                _kdlokasi = value
            End If
        End Set
    End Property

    Private _kdgudanglg As SqlTypes.SqlString
    Public Property KdGudangLg() As SqlTypes.SqlString
        Get
            Return _kdgudanglg
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdGudangLg", "KdGudangLg Can't be Null")
            Else
                _kdgudanglg = value
            End If
        End Set
    End Property

    Private _kdlokasilg As SqlTypes.SqlString
    Public Property KdLokasiLg() As SqlTypes.SqlString
        Get
            Return _kdlokasilg
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdLokasiLg", "KdLokasiLg Can't be Null")
            Else
                _kdlokasilg = value
            End If
        End Set
    End Property

    Private _kdgedung As SqlTypes.SqlString
    Public Property KdGedung() As SqlTypes.SqlString
        Get
            Return _kdgedung
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdGedung", "Kode Gedung Can't be Null")
            Else
                _kdgedung = value
            End If
        End Set
    End Property

    Private _kdlantai As SqlTypes.SqlString
    Public Property KdLantai() As SqlTypes.SqlString
        Get
            Return _kdlantai
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdLantai", "Lantai Can't be Null")
            Else
                _kdlantai = value
            End If
        End Set
    End Property

    Private _locklokasifm As SqlTypes.SqlBoolean
    Public Property LockLokasiFm() As SqlTypes.SqlBoolean
        Get
            Return _locklokasifm
        End Get
        Set(ByVal value As SqlTypes.SqlBoolean)
            _locklokasifm = value
        End Set
    End Property

    Private _locklokasilg As SqlTypes.SqlBoolean
    Public Property LockLokasiLg() As SqlTypes.SqlBoolean
        Get
            Return _locklokasilg
        End Get
        Set(ByVal value As SqlTypes.SqlBoolean)
            _locklokasilg = value
        End Set
    End Property
End Class
