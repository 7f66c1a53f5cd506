Imports DRAVANIX.Medinfras.Common
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

''' <summary>
''' Holds an insurer's coverage of an inpatient stay as SqlTypes values, so each field can carry
''' a database NULL. Every setter except KetInstansi and KdJmBayar refuses Null. A field never
''' assigned keeps the Null default.
''' </summary>
Public Class PenjaminBayarRi
    Inherits BRInteractionBase
    Public Sub New()
    End Sub
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Sends the key and every other field. A field never assigned is passed as database NULL,
    ''' because a SqlTypes Null value goes to the parameter as NULL. Returns True only when the
    ''' procedure ran without an exception.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Return RunProcedure("spri_penjaminbayar_insert", True)
    End Function
    ''' <summary>
    ''' Uses the same full parameter set as Insert, so partial updates are not possible from here:
    ''' any field not assigned is still sent as NULL, and the procedure decides what that does to
    ''' the stored column.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Return RunProcedure("spri_penjaminbayar_update", True)
    End Function
    Public Overrides Function Delete() As Boolean
        Return RunProcedure("spri_penjaminbayar_delete", False)
    End Function
    ''' <summary>
    ''' Returns the filled table on success. On failure it returns Nothing: the Catch publishes the
    ''' exception and then reaches End Function with no Return, which gives the default value.
    ''' </summary>
    Public Overrides Function SelectAll() As System.Data.DataTable
        ' The command uses the inherited _mainConnection, which every database method of this
        ' instance shares.
        Dim oSqlCmd As New SqlCommand("spri_penjaminbayar_selectall", _mainConnection)
        Dim oSqlAdapt As New SqlDataAdapter(oSqlCmd)
        Dim oTable As New DataTable("ri_penjaminbayar")
        oSqlCmd.CommandType = CommandType.StoredProcedure
        Try
            ' Opens the connection explicitly. Fill leaves a connection open if it was already
            ' open, so the Finally block must close it.
            _mainConnection.Open()
            oSqlAdapt.Fill(oTable)
            ' A Return inside Try still runs the Finally block first. The connection is closed and
            ' the command and adapter are disposed before the caller receives the table, which the
            ' caller then owns.
            Return oTable
        Catch ex As Exception
            ' The exception is not rethrown, so a caller only sees the failure as a Nothing
            ' result.
            ExceptionManager.Publish(ex)
        Finally
            ' Runs even when Open itself failed. Closing a SqlConnection that is already closed
            ' does nothing, so this line does not throw a second time.
            _mainConnection.Close()
            oSqlCmd.Dispose()
            oSqlAdapt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Runs a write procedure keyed by Noreg and Counter; with allFields every field is sent too.
    ''' </summary>
    Private Function RunProcedure(ByVal strProcedure As String, ByVal allFields As Boolean) As Boolean
        ' Delete calls this with allFields False. Insert and Update call it with True, so the flag
        ' must match the parameters the named procedure declares.
        Dim oSqlCmd As New SqlCommand(strProcedure, _mainConnection)
        oSqlCmd.CommandType = CommandType.StoredProcedure
        Try
            ' Each name must match a parameter of the stored procedure. AddWithValue infers the
            ' SQL type from the SqlTypes value, for example SqlMoney becomes money, SqlBoolean
            ' becomes bit and SqlDecimal becomes decimal.
            With oSqlCmd.Parameters
                .AddWithValue("@noreg", _noreg)
                .AddWithValue("@counter", _counter)
                ' When allFields is False only the two key parameters go out. Sending extra
                ' arguments to a procedure that does not declare them makes SQL Server reject the
                ' call, which would end up here as a False result.
                If allFields Then
                    .AddWithValue("@kdinstansi", _kdinstansi)
                    .AddWithValue("@kdplafon", _kdplafon)
                    .AddWithValue("@kdhubinst", _kdhubinst)
                    .AddWithValue("@kdkelas", _kdkelas)
                    .AddWithValue("@nip", _nip)
                    .AddWithValue("@usrupdate", _usrupdate)
                    .AddWithValue("@usrinsert", _usrinsert)
                    .AddWithValue("@tglakhir", _tglakhir)
                    .AddWithValue("@tglupdate", _tglupdate)
                    .AddWithValue("@tglinsert", _tglinsert)
                    .AddWithValue("@tglmulai", _tglmulai)
                    .AddWithValue("@plafon", _plafon)
                    .AddWithValue("@sisaplafon", _sisaplafon)
                    .AddWithValue("@fplafonperhari", _fplafonperhari)
                    .AddWithValue("@keterangan", _keterangan)
                    .AddWithValue("@nmpeserta", _nmpeserta)
                    .AddWithValue("@norm", _norm)
                    .AddWithValue("@nomorkartu", _nomorkartu)
                    .AddWithValue("@ketinstansi", _ketinstansi)
                    .AddWithValue("@kdjmbayar", _kdjmbayar)
                End If
            End With
            ' The connection is opened only after the parameters are built, so it is held just for
            ' the execution.
            _mainConnection.Open()
            ' The affected-row count is discarded. True means the procedure ran without an error,
            ' not that a row matched, so a Delete for a Noreg and Counter pair that does not exist
            ' still returns True unless the procedure raises an error itself.
            oSqlCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Any exception is published and swallowed. The function then ends without a Return,
            ' so the caller gets False.
            ExceptionManager.Publish(ex)
        Finally
            ' Closes the shared connection after both success and failure, so the next call can
            ' open it again. Opening a SqlConnection that is already open throws, so calls on one
            ' instance must not overlap.
            _mainConnection.Close()
            oSqlCmd.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Together with Counter this is the key sent to every write procedure, including Delete.
    ''' </summary>
    Private _noreg As SqlTypes.SqlString
    Public Property Noreg() As SqlTypes.SqlString
        Get
            Return _noreg
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            ' Only Null is refused, so an empty string passes. A String that is Nothing
            ' converts to SqlString.Null and is refused too.
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Noreg", "No. Registrasi can't be NULL")
            Else
                _noreg = value
            End If
        End Set
    End Property
    Private _kdinstansi As SqlTypes.SqlString
    Public Property Kdinstansi() As SqlTypes.SqlString
        Get
            Return _kdinstansi
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdinstansi", "Kode Instansi can't be NULL")
            Else
                _kdinstansi = value
            End If
        End Set
    End Property
    Private _kdplafon As SqlTypes.SqlString
    Public Property Kdplafon() As SqlTypes.SqlString
        Get
            Return _kdplafon
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                ' The parameter name in this exception is lowercase "kdplafon", not the property
                ' name, so callers that inspect ParamName must match it exactly.
                Throw New ArgumentOutOfRangeException("kdplafon", "kdplafon can't be NULL")
            Else
                _kdplafon = value
            End If
        End Set
    End Property
    Private _kdhubinst As SqlTypes.SqlString
    Public Property Kdhubinst() As SqlTypes.SqlString
        Get
            Return _kdhubinst
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdhubinst", "Hubungan Instansi can't be NULL")
            Else
                _kdhubinst = value
            End If
        End Set
    End Property
    Private _kdkelas As SqlTypes.SqlString
    Public Property Kdkelas() As SqlTypes.SqlString
        Get
            Return _kdkelas
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdkelas", "Kode Kelas can't be NULL")
            Else
                _kdkelas = value
            End If
        End Set
    End Property
    Private _nip As SqlTypes.SqlString
    Public Property Nip() As SqlTypes.SqlString
        Get
            Return _nip
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nip", "Nip can't be NULL")
            Else
                _nip = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Neither user field is filled in by this class. The caller must set them before Insert or
    ''' Update, or NULL is sent.
    ''' </summary>
    Private _usrupdate As SqlTypes.SqlString
    Public Property Usrupdate() As SqlTypes.SqlString
        Get
            Return _usrupdate
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Usrupdate", "User update can't be NULL")
            Else
                _usrupdate = value
            End If
        End Set
    End Property
    Private _usrinsert As SqlTypes.SqlString
    Public Property Usrinsert() As SqlTypes.SqlString
        Get
            Return _usrinsert
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Usrinsert", "User Insert can't be NULL")
            Else
                _usrinsert = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' A DateTime earlier than SqlDateTime.MinValue, such as DateTime.MinValue, cannot be
    ''' converted to SqlDateTime and throws before this setter runs.
    ''' </summary>
    Private _tglakhir As SqlTypes.SqlDateTime
    Public Property Tglakhir() As SqlTypes.SqlDateTime
        Get
            Return _tglakhir
        End Get
        Set(ByVal value As SqlTypes.SqlDateTime)
            ' Only SqlDateTime.Null is checked. Any date in range is stored as given, with no
            ' ordering enforced against Tglmulai.
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglakhir", "Tgl.Akhir can't be NULL")
            Else
                _tglakhir = value
            End If
        End Set
    End Property
    Private _tglupdate As SqlTypes.SqlDateTime
    ''' <summary>
    ''' Not stamped automatically on Update. Whatever value the caller last assigned is what gets
    ''' sent.
    ''' </summary>
    Public Property Tglupdate() As SqlTypes.SqlDateTime
        Get
            Return _tglupdate
        End Get
        Set(ByVal value As SqlTypes.SqlDateTime)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglupdate", "Tgl.Update can't be NULL")
            Else
                _tglupdate = value
            End If
        End Set
    End Property
    Private _tglinsert As SqlTypes.SqlDateTime
    ''' <summary>
    ''' Not stamped automatically on Insert either. It is sent as given, or as NULL if it was never
    ''' set.
    ''' </summary>
    Public Property Tglinsert() As SqlTypes.SqlDateTime
        Get
            Return _tglinsert
        End Get
        Set(ByVal value As SqlTypes.SqlDateTime)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglinsert", "Tgl.Insert can't be NULL")
            Else
                _tglinsert = value
            End If
        End Set
    End Property
    Private _tglmulai As SqlTypes.SqlDateTime
    Public Property Tglmulai() As SqlTypes.SqlDateTime
        Get
            Return _tglmulai
        End Get
        Set(ByVal value As SqlTypes.SqlDateTime)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglmulai", "Tgl.Mulai can't be NULL")
            Else
                _tglmulai = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Counter is the second half of the key next to Noreg. Both are sent even when allFields is
    ''' False.
    ''' </summary>
    Private _counter As SqlTypes.SqlDecimal
    Public Property Counter() As SqlTypes.SqlDecimal
        Get
            Return _counter
        End Get
        Set(ByVal value As SqlTypes.SqlDecimal)
            ' Only Null is refused; zero and negative values are stored.
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Counter", "Counter can't be NULL")
            Else
                _counter = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' SqlMoney keeps four decimal places and tops out near 922,337,203,685,477.5807. A larger
    ''' Decimal throws OverflowException during conversion, before this setter runs.
    ''' </summary>
    Private _plafon As SqlTypes.SqlMoney
    Public Property Plafon() As SqlTypes.SqlMoney
        Get
            Return _plafon
        End Get
        Set(ByVal value As SqlTypes.SqlMoney)
            If value.IsNull Then
                ' The ParamName here is the lowercase "plafon", unlike the property name.
                Throw New ArgumentOutOfRangeException("plafon", "plafon can't be NULL")
            Else
                _plafon = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' No relation to Plafon is enforced: SisaPlafon may be larger than Plafon or below zero.
    ''' </summary>
    Private _sisaplafon As SqlTypes.SqlMoney
    Public Property SisaPlafon() As SqlTypes.SqlMoney
        Get
            Return _sisaplafon
        End Get
        Set(ByVal value As SqlTypes.SqlMoney)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("SisaPlafon", "SisaPlafon can't be NULL")
            Else
                _sisaplafon = value
            End If
        End Set
    End Property
    Private _fplafonperhari As SqlTypes.SqlBoolean
    Public Property FPlafonPerHari() As SqlTypes.SqlBoolean
        Get
            Return _fplafonperhari
        End Get
        Set(ByVal value As SqlTypes.SqlBoolean)
            ' A plain Boolean converts implicitly, so True and False both pass; only
            ' SqlBoolean.Null is refused.
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("FPlafonPerHari", "FPlafonPerHari can't be NULL")
            Else
                _fplafonperhari = value
            End If
        End Set
    End Property
    Private _keterangan As SqlTypes.SqlString
    Public Property Keterangan() As SqlTypes.SqlString
        Get
            Return _keterangan
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Keterangan", "Keterangan can't be NULL")
            Else
                _keterangan = value
            End If
        End Set
    End Property
    Private _nmpeserta As SqlTypes.SqlString
    Public Property Nmpeserta() As SqlTypes.SqlString
        Get
            Return _nmpeserta
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nmpeserta", "Nama Peserta can't be NULL")
            Else
                _nmpeserta = value
            End If
        End Set
    End Property
    Private _norm As SqlTypes.SqlString
    Public Property Norm() As SqlTypes.SqlString
        Get
            Return _norm
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("Norm", "No. Rekam Medis can't be NULL")
            Else
                _norm = value
            End If
        End Set
    End Property
    Private _nomorkartu As SqlTypes.SqlString
    Public Property NomorKartu() As SqlTypes.SqlString
        Get
            Return _nomorkartu
        End Get
        Set(ByVal value As SqlTypes.SqlString)
            If value.IsNull Then
                ' This ParamName contains a space, "Nomor Kartu", so it differs from both the
                ' property name and the field name.
                Throw New ArgumentOutOfRangeException("Nomor Kartu", "Nomor Kartu can't be NULL")
            Else
                _nomorkartu = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other fields, Null is accepted and stored, so this may hold SqlString.Null.
    ''' </summary>
    Private _ketinstansi As SqlTypes.SqlString

    ''' <summary>
    ''' There is no guard here. A String that is Nothing converts to SqlString.Null, is stored, and
    ''' is then sent as NULL by Insert and Update.
    ''' </summary>
    Public Property KetInstansi() As SqlTypes.SqlString
        Get
            Return _ketinstansi
        End Get
        Set(ByVal value As SqlTypes.SqlString)

            _ketinstansi = value
        End Set
    End Property


    ''' <summary>
    ''' Also accepts Null, and no check is made on the value.
    ''' </summary>
    Private _kdjmbayar As SqlTypes.SqlString

    Public Property KdJmBayar() As SqlTypes.SqlString
        Get
            Return _kdjmbayar
        End Get
        Set(ByVal value As SqlTypes.SqlString)

            _kdjmbayar = value
        End Set
    End Property
End Class
