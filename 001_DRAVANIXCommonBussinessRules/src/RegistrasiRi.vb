Imports DRAVANIX.Medinfras.Common
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

''' <summary>
''' Holds one inpatient registration row in SqlTypes values. Most setters throw on Null, so once
''' such a field holds a value it cannot be set back to Null through this class. The dates have setters
''' without a Null check.
''' </summary>
Public Class RegistrasiRi
    Inherits BRInteractionBase
    ''' <summary>
    ''' New on these structures gives the same value as their default, which is Null. So every field
    ''' in this block starts as Null until a setter assigns it.
    ''' </summary>
    Private _pilihby As New SqlTypes.SqlBoolean
    Private _member As New SqlTypes.SqlBoolean
    Private _tutup As New SqlTypes.SqlBoolean
    Private _batal As New SqlTypes.SqlBoolean
    Private _partus As New SqlTypes.SqlBoolean
    Private _bayi As New SqlTypes.SqlBoolean
    Private _keluar As New SqlTypes.SqlBoolean
    Private _nomember As New SqlTypes.SqlString
    Private _kdkeadaankeluar As New SqlTypes.SqlString
    Private _jamkeluar As New SqlTypes.SqlString
    Private _kdstatuspsn As New SqlTypes.SqlString
    Private _kdcarakeluar As New SqlTypes.SqlString
    Private _notagih As New SqlTypes.SqlString
    Private _kddokter As New SqlTypes.SqlString
    Private _usrinsert As New SqlTypes.SqlString
    Private _usrupdate As New SqlTypes.SqlString
    Private _usrbatal As New SqlTypes.SqlString
    Private _kdkelaspermintaan As New SqlTypes.SqlString
    Private _petugaskeluar As New SqlTypes.SqlString
    Private _petugas As New SqlTypes.SqlString
    Private _noreg As New SqlTypes.SqlString
    Private _jammasuk As New SqlTypes.SqlString
    Private _kdcharge As New SqlTypes.SqlString
    Private _kdkelas As New SqlTypes.SqlString
    Private _kdruang As New SqlTypes.SqlString
    Private _kdmasukrs As New SqlTypes.SqlString
    Private _nores As New SqlTypes.SqlString
    Private _norm As New SqlTypes.SqlString
    Private _nopengirim As New SqlTypes.SqlString
    Private _kdpengirim As New SqlTypes.SqlString
    Private _nottasal As New SqlTypes.SqlString
    Private _kdkelasasal As New SqlTypes.SqlString
    Private _kdjmbayar As New SqlTypes.SqlString
    Private _kdsmfasal As New SqlTypes.SqlString
    Private _nott As New SqlTypes.SqlString
    Private _kdsmf As New SqlTypes.SqlString
    Private _kdruangasal As New SqlTypes.SqlString
    Private _noregrj As New SqlTypes.SqlString
    Private _noregrd As New SqlTypes.SqlString
    Private _kdinstansi As New SqlTypes.SqlString
    Private _nminstansi As New SqlTypes.SqlString
    Private _kdplafon As New SqlTypes.SqlString
    Private _tglmutasi As New SqlTypes.SqlDateTime
    Private _tglinsert As New SqlTypes.SqlDateTime
    Private _tglupdate As New SqlTypes.SqlDateTime
    Private _tglcetak As New SqlTypes.SqlDateTime
    Private _tglmasuk As New SqlTypes.SqlDateTime
    Private _tglbatal As New SqlTypes.SqlDateTime
    Private _tgltutup As New SqlTypes.SqlDateTime
    Private _tglkeluar As New SqlTypes.SqlDateTime
    Private _tglrawatri As New SqlTypes.SqlDateTime
    Private _jmlumuka As New SqlTypes.SqlMoney
    Private _rawatke As New SqlTypes.SqlDecimal
    Private _meterai As New SqlTypes.SqlDecimal
    Private _oldNoRM As New SqlTypes.SqlString
    Private _nobayaradm As New SqlTypes.SqlString
    Private _nobayarkartu As New SqlTypes.SqlString
    Private _nobayarservice As New SqlTypes.SqlString
    Private _biayakartu As New SqlTypes.SqlBoolean
    Private _pasienkhusus As New SqlTypes.SqlBoolean
    Private _rawatrike As New SqlTypes.SqlInt16
    Private _keterangan As New SqlTypes.SqlString
    Private _jmharirawat As New SqlTypes.SqlInt16
    Private _validasi As New SqlTypes.SqlBoolean
    Private _mutasi As New SqlTypes.SqlBoolean
    Private _rencanapulang As New SqlTypes.SqlBoolean
    Private _tglrencanapulang As New SqlTypes.SqlString
    Private _statusklinis As New SqlTypes.SqlString
    ''' <summary>
    ''' These fields are declared without New, but they still start as Null because Null is the
    ''' default for these structures. Their setters have no Null check, so callers can also clear
    ''' them back to Null.
    ''' </summary>
    Private _tpasien As SqlTypes.SqlMoney
    Private _tinstansi As SqlTypes.SqlMoney
    Private _admpasien As SqlTypes.SqlDecimal
    Private _adminstansi As SqlTypes.SqlDecimal
    Private _ServicePasien As SqlTypes.SqlDecimal
    Private _ServiceInstansi As SqlTypes.SqlDecimal
    Private _resumeKeterangan As SqlTypes.SqlString
    Private _resumeTindakanTerapi As SqlTypes.SqlString
    Private _resumeSaran As SqlTypes.SqlString
    Private _resumeObat As SqlTypes.SqlString
    Private _isCloseForTransaction As SqlBoolean

    ''' <summary>
    ''' ConnectionString is not assigned here. A caller that needs it uses the other constructor or
    ''' sets the property afterwards.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB runs an implicit MyBase.New() before this assignment, so the base class is set up first
    ''' in this constructor as well.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub


    Public Overrides Function Insert() As Boolean
        Return RunProcedure("spri_registrasi_insert", True)
    End Function
    Public Overrides Function Update() As Boolean
        Return RunProcedure("spri_registrasi_update", True)
    End Function

    Public Overrides Function Delete() As Boolean
        Return RunProcedure("spri_registrasi_delete", False)
    End Function

    ''' <summary>
    ''' Fills a DataTable named ri_reg with the rows returned by spri_registrasi_selectall. On
    ''' success the filled table is returned. If any step throws, the exception goes to
    ''' ExceptionManager.Publish and is not rethrown, and the function reaches End Function with no
    ''' Return, so the caller gets Nothing. A caller therefore has to test for Nothing before
    ''' reading rows.
    ''' </summary>
    Public Overrides Function SelectAll() As System.Data.DataTable
        ' The command uses _mainConnection, the same field RunProcedure opens and closes.
        ' SqlConnection.Open throws on a connection that is already open, so a select started
        ' while a write on this object still holds the connection fails here and is published.
        Dim oSqlCmd As New SqlCommand("spri_registrasi_selectall", _mainConnection)
        Dim oSqlAdapt As New SqlDataAdapter(oSqlCmd)
        ' The table name is fixed before Fill. The adapter adds columns from the result set's
        ' schema, so the column names come from the procedure, not from this class.
        Dim oTable As New DataTable("ri_reg")
        ' This is set after the adapter was built from oSqlCmd. The adapter holds that same
        ' command object, so the change still applies to Fill.
        oSqlCmd.CommandType = CommandType.StoredProcedure
        Try
            ' The connection is opened explicitly, so Fill returns with it still open. Fill
            ' restores the state it found, which means the Finally block is the only place that
            ' closes it.
            _mainConnection.Open()
            oSqlAdapt.Fill(oTable)
            ' Returning inside Try still runs Finally before the caller continues. Disposing the
            ' adapter and command there does not empty the table, which is already filled and
            ' detached from them.
            Return oTable
        Catch ex As Exception
            ' The exception stops here. After Publish returns, control leaves the Try block
            ' through Finally and the function ends without a value.
            ExceptionManager.Publish(ex)
        Finally
            ' Close on a connection whose Open failed does not throw, so this line runs the same
            ' way whether the failure came from Open or from Fill.
            _mainConnection.Close()
            oSqlCmd.Dispose()
            oSqlAdapt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs a write procedure keyed by Noreg; with allFields every field of the row is sent too.
    ''' </summary>
    Private Function RunProcedure(ByVal strProcedure As String, ByVal allFields As Boolean) As Boolean
        ' The procedure name comes from the caller. Insert, Update and Delete differ only in that
        ' name and in the allFields flag they pass.
        Dim oSqlCmd As New SqlCommand(strProcedure, _mainConnection)
        oSqlCmd.CommandType = CommandType.StoredProcedure
        Try
            ' With CommandType.StoredProcedure, SqlClient matches parameters to the procedure by
            ' name, so the order of these calls has no effect. Each name, however, must exist on
            ' the procedure being called. An unknown name makes ExecuteNonQuery throw, and that
            ' exception is published, giving a False result.
            With oSqlCmd.Parameters
                ' AddWithValue takes the parameter type from the SqlTypes value: SqlString becomes
                ' NVarChar, SqlBoolean Bit, SqlDateTime DateTime, SqlMoney Money, SqlDecimal
                ' Decimal and SqlInt16 SmallInt. A value whose IsNull is True is sent as database
                ' NULL. So a field never assigned since construction reaches the procedure as
                ' NULL.
                .AddWithValue("@noreg", _noreg)
                ' Delete passes False, so only @noreg is sent. Insert and Update pass True and
                ' send the full list below, including fields the caller never set.
                If allFields Then
                    .AddWithValue("@tglrawatri", _tglrawatri)
                    ' _rawatrike and _rawatke are separate fields sent under separate names. A
                    ' caller that sets only one of them sends NULL or the old value for the other.
                    .AddWithValue("@rawatrike", _rawatrike)
                    .AddWithValue("@tglmasuk", _tglmasuk)
                    .AddWithValue("@kdinstansi", _kdinstansi)
                    .AddWithValue("@nminstansi", _nminstansi)
                    .AddWithValue("@kdplafon", _kdplafon)
                    .AddWithValue("@noregrj", _noregrj)
                    .AddWithValue("@noregrd", _noregrd)
                    .AddWithValue("@norm", _norm)
                    ' The backing field is _oldNoRM and the property is OlNorm, while the
                    ' parameter is @oldnorm. Searching by any one of these names misses the
                    ' others.
                    .AddWithValue("@oldnorm", _oldNoRM)
                    .AddWithValue("@nores", _nores)
                    .AddWithValue("@kdmasukrs", _kdmasukrs)
                    .AddWithValue("@kdpengirim", _kdpengirim)
                    .AddWithValue("@nopengirim", _nopengirim)
                    ' _jammasuk is sent as NVarChar text next to @tglmasuk as a DateTime. Any
                    ' combining of the two happens in the procedure, not here.
                    .AddWithValue("@jammasuk", _jammasuk)
                    .AddWithValue("@rawatke", _rawatke)
                    .AddWithValue("@kdcharge", _kdcharge)
                    .AddWithValue("@kdruang", _kdruang)
                    .AddWithValue("@kdkelas", _kdkelas)
                    .AddWithValue("@nott", _nott)
                    .AddWithValue("@kdsmf", _kdsmf)
                    .AddWithValue("@kdruangasal", _kdruangasal)
                    .AddWithValue("@kdkelasasal", _kdkelasasal)
                    .AddWithValue("@nottasal", _nottasal)
                    .AddWithValue("@kdsmfasal", _kdsmfasal)
                    .AddWithValue("@kdjmbayar", _kdjmbayar)
                    .AddWithValue("@partus", _partus)
                    .AddWithValue("@keluar", _keluar)
                    .AddWithValue("@tglmutasi", _tglmutasi)
                    .AddWithValue("@tglkeluar", _tglkeluar)
                    ' The setters of _jamkeluar, _kdkeadaankeluar and _kdcarakeluar drop Null. The
                    ' value sent is therefore either the Null from construction or the last
                    ' non-Null string given; it can never be a Null the caller assigned later.
                    .AddWithValue("@jamkeluar", _jamkeluar)
                    .AddWithValue("@kdkeadaankeluar", _kdkeadaankeluar)
                    .AddWithValue("@kdcarakeluar", _kdcarakeluar)
                    .AddWithValue("@kdstatuspsn", _kdstatuspsn)
                    .AddWithValue("@tutup", _tutup)
                    .AddWithValue("@tgltutup", _tgltutup)
                    .AddWithValue("@member", _member)
                    .AddWithValue("@nomember", _nomember)
                    .AddWithValue("@bayi", _bayi)
                    .AddWithValue("@kdkelaspermintaan", _kdkelaspermintaan)
                    .AddWithValue("@batal", _batal)
                    .AddWithValue("@tglbatal", _tglbatal)
                    .AddWithValue("@usrbatal", _usrbatal)
                    .AddWithValue("@petugas", _petugas)
                    .AddWithValue("@petugaskeluar", _petugaskeluar)
                    .AddWithValue("@pilihby", _pilihby)
                    .AddWithValue("@meterai", _meterai)
                    .AddWithValue("@tglcetak", _tglcetak)
                    .AddWithValue("@kddokter", _kddokter)
                    .AddWithValue("@jmlumuka", _jmlumuka)
                    .AddWithValue("@notagih", _notagih)
                    .AddWithValue("@biayakartu", _biayakartu)
                    .AddWithValue("@pasienkhusus", _pasienkhusus)
                    .AddWithValue("@nobayaradm", _nobayaradm)
                    .AddWithValue("@nobayarkartu", _nobayarkartu)
                    .AddWithValue("@nobayarservice", _nobayarservice)
                    ' These two timestamps are sent exactly as held. Nothing in this method fills
                    ' them with the current time, so a caller that wants them recorded assigns
                    ' Tglupdate and Tglinsert before calling Insert or Update.
                    .AddWithValue("@tglupdate", _tglupdate)
                    .AddWithValue("@tglinsert", _tglinsert)
                    .AddWithValue("@usrupdate", _usrupdate)
                    ' Usrinsert and Tglinsert are also sent on Update. An object reused for an
                    ' update resends whatever insert values it still holds, or NULL if they were
                    ' never set.
                    .AddWithValue("@usrinsert", _usrinsert)
                    .AddWithValue("@keterangan", _keterangan)
                    .AddWithValue("@jmharirawat", _jmharirawat)
                    .AddWithValue("@validasi", _validasi)
                    .AddWithValue("@mutasi", _mutasi)
                    .AddWithValue("@rencanapulang", _rencanapulang)
                    ' _tglrencanapulang is a SqlString, so it travels as NVarChar text, not as a
                    ' DateTime. Any date conversion is left to the procedure.
                    .AddWithValue("@tglrencanapulang", _tglrencanapulang)
                    .AddWithValue("@statusklinis", _statusklinis)
                    ' From here down the fields have setters with no Null check. Each can reach
                    ' the procedure as NULL even after it was set once, because a caller may
                    ' assign Null back.
                    .AddWithValue("@tpasien", _tpasien)
                    .AddWithValue("@tinstansi", _tinstansi)
                    .AddWithValue("@admpasien", _admpasien)
                    .AddWithValue("@adminstansi", _adminstansi)
                    .AddWithValue("@servicepasien", _ServicePasien)
                    .AddWithValue("@serviceinstansi", _ServiceInstansi)
                    .AddWithValue("@resumeketerangan", _resumeKeterangan)
                    .AddWithValue("@resumetindakanterapi", _resumeTindakanTerapi)
                    .AddWithValue("@resumesaran", _resumeSaran)
                    .AddWithValue("@resumeobat", _resumeObat)
                End If
            End With
            ' The connection is opened only after every parameter has been added. An error while
            ' building the list never opens it, and the Finally block closes it after an error in
            ' ExecuteNonQuery.
            _mainConnection.Open()
            ' The rows-affected count returned here is discarded. For example, an Update or Delete
            ' whose @noreg matches no row still reaches the next line and returns True.
            oSqlCmd.ExecuteNonQuery()
            ' True means only that the procedure ran without throwing. On an exception, Catch
            ' publishes it and the function falls through to its end, returning False, the default
            ' value for Boolean.
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            ' The command is disposed on every path, but _mainConnection is only closed and is not
            ' disposed. The same object can therefore run another Insert, Update, Delete or
            ' SelectAll afterwards.
            oSqlCmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' This date accepts Null as well as any SqlDateTime, so it can be cleared. A DateTime earlier
    ''' than 1 January 1753 cannot convert to SqlDateTime and throws before this setter runs.
    ''' </summary>
    Public Property TglRawatRi() As SqlTypes.SqlDateTime
        Get
            ' SqlDateTime is a structure, so the getter hands out a copy. Changing the returned
            ' value does not change _tglrawatri.
            Return _tglrawatri
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _tglrawatri = Value
        End Set
    End Property

    ''' <summary>
    ''' There is no Null check here, unlike most setters. SqlInt16 holds only -32768 to 32767, so a
    ''' larger count cannot be represented, and converting such a number to SqlInt16 fails before
    ''' this setter runs.
    ''' </summary>
    Public Property RawatRiKe() As SqlTypes.SqlInt16
        Get
            Return _rawatrike
        End Get
        Set(ByVal Value As SqlTypes.SqlInt16)
            _rawatrike = Value
        End Set
    End Property

    Public Property TglMasuk() As SqlTypes.SqlDateTime
        Get
            Return _tglmasuk
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _tglmasuk = Value
        End Set
    End Property

    Public Property KdInstansi() As SqlTypes.SqlString
        Get
            Return _kdinstansi
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' When the setter throws, the field keeps its previous value. The exception's
            ' ParamName is the text passed first, which is what a caller can test to see which
            ' field was refused.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdinstansi", "kdinstansi can't be NULL")
            Else
                _kdinstansi = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Refuses Null with ParamName nminstansi in lower case, while the property name starts with a
    ''' capital N.
    ''' </summary>
    Public Property Nminstansi() As SqlTypes.SqlString
        Get
            Return _nminstansi
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nminstansi", "nminstansi can't be NULL")
            Else
                _nminstansi = Value
            End If
        End Set
    End Property

    Public Property Kdplafon() As SqlTypes.SqlString
        Get
            Return _kdplafon
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdplafon", "kdplafon can't be NULL")
            Else
                _kdplafon = Value
            End If
        End Set
    End Property

    Public Property Noreg() As SqlTypes.SqlString
        Get
            Return _noreg
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' A String that is Nothing converts to SqlString.Null and throws here. An empty String
            ' is not Null and is stored as it is, so this check does not enforce a non-empty
            ' number.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Noreg", "Noreg can't be NULL")
            Else
                _noreg = Value
            End If
        End Set
    End Property

    Public Property Noregrj() As SqlTypes.SqlString
        Get
            Return _noregrj
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NoregRj", "NoregRj can't be NULL")
            Else
                _noregrj = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A refused Null reports ParamName NoregRd, while its message text writes Noregrd. A caller
    ''' matching text should use ParamName.
    ''' </summary>
    Public Property NoregRd() As SqlTypes.SqlString
        Get
            Return _noregrd
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NoregRd", "Noregrd can't be NULL")
            Else
                _noregrd = Value
            End If
        End Set
    End Property

    Public Property Norm() As SqlTypes.SqlString
        Get
            Return _norm
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Norm", "Norm can't be NULL")
            Else
                _norm = Value
            End If
        End Set
    End Property

    Public Property OlNorm() As SqlTypes.SqlString
        Get
            Return _oldNoRM
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Norm", "Norm can't be NULL")
            Else
                _oldNoRM = Value
            End If
        End Set
    End Property

    Public Property Nores() As SqlTypes.SqlString
        Get
            Return _nores
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nores", "Nores can't be NULL")
            Else
                _nores = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' When a Null is refused here, the earlier value stays in place. A failed assignment in the
    ''' middle of a run of property sets therefore does not clear this field, and the fields set
    ''' before it keep their new values.
    ''' </summary>
    Public Property Kdmasukrs() As SqlTypes.SqlString
        Get
            Return _kdmasukrs
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdmasukrs", "Kdmasukrs can't be NULL")
            Else
                _kdmasukrs = Value
            End If
        End Set
    End Property

    Public Property Kdpengirim() As SqlTypes.SqlString
        Get
            Return _kdpengirim
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdpengirim", "Kdpengirim can't be NULL")
            Else
                _kdpengirim = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Refuses Null. An empty string passes and is sent as empty text rather than NULL.
    ''' </summary>
    Public Property Nopengirim() As SqlTypes.SqlString
        Get
            Return _nopengirim
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nopengirim", "Nopengirim can't be NULL")
            Else
                _nopengirim = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The admission time is text, kept apart from TglMasuk. No format check happens here.
    ''' </summary>
    Public Property Jammasuk() As SqlTypes.SqlString
        Get
            Return _jammasuk
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jammasuk", "Jammasuk can't be NULL")
            Else
                _jammasuk = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rawatke is a SqlDecimal that refuses Null, while RawatRiKe is a separate SqlInt16 that
    ''' accepts Null. Setting one does not change the other.
    ''' </summary>
    Public Property Rawatke() As SqlTypes.SqlDecimal
        Get
            Return _rawatke
        End Get
        Set(ByVal Value As SqlTypes.SqlDecimal)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Rawatke", "Rawatke can't be NULL")
            Else
                _rawatke = Value
            End If
        End Set
    End Property

    Public Property Kdcharge() As SqlTypes.SqlString
        Get
            Return _kdcharge
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdcharge", "Kdcharge can't be NULL")
            Else
                _kdcharge = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kdruang, Kdkelas, Nott and Kdsmf each have a counterpart ending in asal further down.
    ''' Setting one of these does not move the old value into its counterpart, so a caller that
    ''' needs both sets both.
    ''' </summary>
    Public Property Kdruang() As SqlTypes.SqlString
        Get
            Return _kdruang
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdruang", "Kdruang can't be NULL")
            Else
                _kdruang = Value
            End If
        End Set
    End Property

    Public Property Kdkelas() As SqlTypes.SqlString
        Get
            Return _kdkelas
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdkelas", "Kdkelas can't be NULL")
            Else
                _kdkelas = Value
            End If
        End Set
    End Property

    Public Property Nott() As SqlTypes.SqlString
        Get
            Return _nott
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nott", "Nott can't be NULL")
            Else
                _nott = Value
            End If
        End Set
    End Property

    Public Property Kdsmf() As SqlTypes.SqlString
        Get
            Return _kdsmf
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdsmf", "Kdsmf can't be NULL")
            Else
                _kdsmf = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changes only through this setter. Nothing in this class fills it from Kdruang.
    ''' </summary>
    Public Property Kdruangasal() As SqlTypes.SqlString
        Get
            Return _kdruangasal
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdruangasal", "Kdruangasal can't be NULL")
            Else
                _kdruangasal = Value
            End If
        End Set
    End Property

    Public Property Kdkelasasal() As SqlTypes.SqlString
        Get
            Return _kdkelasasal
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdkelasasal", "Kdkelasasal can't be NULL")
            Else
                _kdkelasasal = Value
            End If
        End Set
    End Property

    Public Property Nottasal() As SqlTypes.SqlString
        Get
            Return _nottasal
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nottasal", "Nottasal can't be NULL")
            Else
                _nottasal = Value
            End If
        End Set
    End Property

    Public Property Kdsmfasal() As SqlTypes.SqlString
        Get
            Return _kdsmfasal
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdsmfasal", "Kdsmfasal can't be NULL")
            Else
                _kdsmfasal = Value
            End If
        End Set
    End Property

    Public Property Kdjmbayar() As SqlTypes.SqlString
        Get
            Return _kdjmbayar
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdjmbayar", "Kdjmbayar can't be NULL")
            Else
                _kdjmbayar = Value
            End If
        End Set
    End Property

    Public Property Partus() As SqlTypes.SqlBoolean
        Get
            Return _partus
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' A plain Boolean converts to SqlBoolean.True or SqlBoolean.False, never Null. This
            ' check only fires when SqlBoolean.Null is passed explicitly or a null column value is
            ' copied in.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Partus", "Partus can't be NULL")
            Else
                _partus = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Keluar does not fill Tglkeluar, Jamkeluar or the discharge codes; each is assigned
    ''' on its own.
    ''' </summary>
    Public Property Keluar() As SqlTypes.SqlBoolean
        Get
            Return _keluar
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Keluar", "Keluar can't be NULL")
            Else
                _keluar = Value
            End If
        End Set
    End Property

    Public Property Tglmutasi() As SqlTypes.SqlDateTime
        Get
            Return _tglmutasi
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _tglmutasi = Value
        End Set
    End Property

    ''' <summary>
    ''' Accepts Null, unlike Jamkeluar, so this date can be cleared while Jamkeluar cannot.
    ''' </summary>
    Public Property Tglkeluar() As SqlTypes.SqlDateTime
        Get
            Return _tglkeluar
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _tglkeluar = Value
        End Set
    End Property

    ''' <summary>
    ''' The discharge time is held as text, not as part of Tglkeluar. Nothing here ties it to that
    ''' date or checks its format.
    ''' </summary>
    Public Property Jamkeluar() As SqlTypes.SqlString
        Get
            Return _jamkeluar
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' A Null value is dropped without an exception and the previous value stays. The
            ' discharge time therefore cannot be cleared through this property, and a caller gets
            ' no signal that its Null was ignored.
            If Value.IsNull Then

            Else
                _jamkeluar = Value
            End If
        End Set
    End Property

    Public Property Kdkeadaankeluar() As SqlTypes.SqlString
        Get
            Return _kdkeadaankeluar
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Same rule as Jamkeluar: Null is ignored silently and the earlier code remains.
            If Value.IsNull Then

            Else
                _kdkeadaankeluar = Value
            End If
        End Set
    End Property

    Public Property Kdcarakeluar() As SqlTypes.SqlString
        Get
            Return _kdcarakeluar
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Same rule as Jamkeluar: Null leaves the stored code unchanged and raises nothing.
            If Value.IsNull Then

            Else
                _kdcarakeluar = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Throws on Null, whereas the neighbouring Kdkeadaankeluar and Kdcarakeluar ignore Null
    ''' without an error. The three setters follow different rules.
    ''' </summary>
    Public Property Kdstatuspsn() As SqlTypes.SqlString
        Get
            Return _kdstatuspsn
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdstatuspsn", "Kdstatuspsn can't be NULL")
            Else
                _kdstatuspsn = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Tutup does not change Tgltutup, which is set on its own.
    ''' </summary>
    Public Property Tutup() As SqlTypes.SqlBoolean
        Get
            Return _tutup
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tutup", "Tutup can't be NULL")
            Else
                _tutup = Value
            End If
        End Set
    End Property

    Public Property Tgltutup() As SqlTypes.SqlDateTime
        Get
            Return _tgltutup
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _tgltutup = Value
        End Set
    End Property

    ''' <summary>
    ''' Member and Nomember are independent: either can be set without the other, and both refuse
    ''' Null.
    ''' </summary>
    Public Property Member() As SqlTypes.SqlBoolean
        Get
            Return _member
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Member", "Member can't be NULL")
            Else
                _member = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Refuses Null. An empty string passes, so Nomember can hold empty text while Member is True.
    ''' </summary>
    Public Property Nomember() As SqlTypes.SqlString
        Get
            Return _nomember
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nomember", "Nomember can't be NULL")
            Else
                _nomember = Value
            End If
        End Set
    End Property

    Public Property Bayi() As SqlTypes.SqlBoolean
        Get
            Return _bayi
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Bayi", "Bayi can't be NULL")
            Else
                _bayi = Value
            End If
        End Set
    End Property

    Public Property Kdkelaspermintaan() As SqlTypes.SqlString
        Get
            Return _kdkelaspermintaan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdkelaspermintaan", "Kdkelaspermintaan can't be NULL")
            Else
                _kdkelaspermintaan = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Batal does not record who cancelled or when. Usrbatal and Tglbatal are separate
    ''' properties.
    ''' </summary>
    Public Property Batal() As SqlTypes.SqlBoolean
        Get
            Return _batal
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Batal", "Batal can't be NULL")
            Else
                _batal = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts Null, so this date can be cleared even though Batal and Usrbatal refuse Null.
    ''' </summary>
    Public Property Tglbatal() As SqlTypes.SqlDateTime
        Get
            Return _tglbatal
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _tglbatal = Value
        End Set
    End Property

    ''' <summary>
    ''' Refuses Null, unlike Tglbatal. Once stored, this value can be replaced but not cleared.
    ''' </summary>
    Public Property Usrbatal() As SqlTypes.SqlString
        Get
            Return _usrbatal
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Usrbatal", "Usrbatal can't be NULL")
            Else
                _usrbatal = Value
            End If
        End Set
    End Property

    Public Property Petugas() As SqlTypes.SqlString
        Get
            Return _petugas
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Petugas", "Petugas can't be NULL")
            Else
                _petugas = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Refuses Null. An empty string is stored as it is.
    ''' </summary>
    Public Property Petugaskeluar() As SqlTypes.SqlString
        Get
            Return _petugaskeluar
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Petugaskeluar", "Petugaskeluar can't be NULL")
            Else
                _petugaskeluar = Value
            End If
        End Set
    End Property

    Public Property Pilihby() As SqlTypes.SqlBoolean
        Get
            Return _pilihby
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Pilihby", "Pilihby can't be NULL")
            Else
                _pilihby = Value
            End If
        End Set
    End Property

    Public Property Meterai() As SqlTypes.SqlDecimal
        Get
            Return _meterai
        End Get
        Set(ByVal Value As SqlTypes.SqlDecimal)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Meterai", "Meterai can't be NULL")
            Else
                _meterai = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Has no Null check. Nothing in this class assigns it except this setter, so it is sent as
    ''' NULL unless a caller sets it.
    ''' </summary>
    Public Property Tglcetak() As SqlTypes.SqlDateTime
        Get
            Return _tglcetak
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _tglcetak = Value
        End Set
    End Property

    Public Property Kddokter() As SqlTypes.SqlString
        Get
            Return _kddokter
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kddokter", "Kddokter can't be NULL")
            Else
                _kddokter = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' SqlMoney keeps four decimal places. Its range is -922,337,203,685,477.5808 to
    ''' 922,337,203,685,477.5807, and values outside it cannot be represented.
    ''' </summary>
    Public Property Jmlumuka() As SqlTypes.SqlMoney
        Get
            Return _jmlumuka
        End Get
        Set(ByVal Value As SqlTypes.SqlMoney)
            ' Only Null is refused here. Zero and negative amounts pass and are sent as @jmlumuka
            ' with SqlDbType Money.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jmlumuka", "Jmlumuka can't be NULL")
            Else
                _jmlumuka = Value
            End If
        End Set
    End Property

    Public Property Notagih() As SqlTypes.SqlString
        Get
            Return _notagih
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Notagih", "Notagih can't be NULL")
            Else
                _notagih = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' BiayaKartu is not checked against NoBayarKartu. The flag and the number can be set in any
    ''' combination.
    ''' </summary>
    Public Property BiayaKartu() As SqlTypes.SqlBoolean
        Get
            Return _biayakartu
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("BiayaKartu", "BiayaKartu can't be NULL")
            Else
                _biayakartu = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A refused Null reports ParamName PasienKhusus, while the message text writes Pasien Khusus
    ''' with a space.
    ''' </summary>
    Public Property PasienKhusus() As SqlTypes.SqlBoolean
        Get
            Return _pasienkhusus
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("PasienKhusus", "Pasien Khusus can't be NULL")
            Else
                _pasienkhusus = Value
            End If
        End Set
    End Property

    Public Property NoBayarAdm() As SqlTypes.SqlString
        Get
            Return _nobayaradm
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NoBayarAdm", "NoBayarAdm can't be NULL")
            Else
                _nobayaradm = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Refuses Null, so once this number is set it can be replaced but not removed through this
    ''' object.
    ''' </summary>
    Public Property NoBayarKartu() As SqlTypes.SqlString
        Get
            Return _nobayarkartu
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NoBayarKartu", "NoBayarKartu can't be NULL")
            Else
                _nobayarkartu = Value
            End If
        End Set
    End Property

    Public Property NoBayarService() As SqlTypes.SqlString
        Get
            Return _nobayarservice
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NoBayarService", "NoBayarService can't be NULL")
            Else
                _nobayarservice = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the other dates, Tglupdate and Tglinsert can be set by callers. DateTime.MinValue and
    ''' other values before the SqlDateTime range cannot be converted and throw before this setter
    ''' is reached.
    ''' </summary>
    Public Property Tglupdate() As SqlTypes.SqlDateTime
        Get
            Return _tglupdate
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglupdate", "Tglupdate can't be NULL")
            Else
                _tglupdate = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Null is refused, so once an insert time is set it stays non-Null for the life of this
    ''' object.
    ''' </summary>
    Public Property Tglinsert() As SqlTypes.SqlDateTime
        Get
            Return _tglinsert
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglinsert", "Tglinsert can't be NULL")
            Else
                _tglinsert = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Refuses Null. Nothing here fills it automatically, so Update sends whatever value was last
    ''' assigned, or NULL if none ever was.
    ''' </summary>
    Public Property Usrupdate() As SqlTypes.SqlString
        Get
            Return _usrupdate
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Usrupdate", "Usrupdate can't be NULL")
            Else
                _usrupdate = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' It is sent on both Insert and Update, so a value set once is resent by every later Update on
    ''' the same object.
    ''' </summary>
    Public Property Usrinsert() As SqlTypes.SqlString
        Get
            Return _usrinsert
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Usrinsert", "Usrinsert can't be NULL")
            Else
                _usrinsert = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Refuses Null, unlike the Resume texts further down, which accept it. This note can be
    ''' replaced but not cleared.
    ''' </summary>
    Public Property Keterangan() As SqlTypes.SqlString
        Get
            Return _keterangan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Keterangan", "Keterangan can't be NULL")
            Else
                _keterangan = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The day count is a SqlInt16 and refuses Null. Its largest value is 32767 days, and a wider
    ''' integer that exceeds that fails during conversion, not here.
    ''' </summary>
    Public Property jmharirawat() As SqlTypes.SqlInt16
        Get
            Return _jmharirawat
        End Get
        Set(ByVal Value As SqlTypes.SqlInt16)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jmharirawat", "jmharirawat can't be NULL")
            Else
                _jmharirawat = Value
            End If
        End Set
    End Property

    Public Property validasi() As SqlTypes.SqlBoolean
        Get
            Return _validasi
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("validasi", "validasi can't be NULL")
            Else
                _validasi = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not linked to Tglmutasi. Setting this flag leaves that date unchanged, and the reverse holds
    ''' as well.
    ''' </summary>
    Public Property mutasi() As SqlTypes.SqlBoolean
        Get
            Return _mutasi
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("mutasi", "mutasi can't be NULL")
            Else
                _mutasi = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' rencanapulang and tglrencanapulang are set separately. Setting this flag to False does not
    ''' clear the text date, which cannot be cleared anyway because its setter refuses Null.
    ''' </summary>
    Public Property rencanapulang() As SqlTypes.SqlBoolean
        Get
            Return _rencanapulang
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("rencanapulang", "rencanapulang can't be NULL")
            Else
                _rencanapulang = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' This planned discharge date is held as text. No parsing or date check happens here, so any
    ''' non-Null string is accepted.
    ''' </summary>
    Public Property tglrencanapulang() As SqlTypes.SqlString
        Get
            Return _tglrencanapulang
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("tglrencanapulang", "tglrencanapulang can't be NULL")
            Else
                _tglrencanapulang = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The exception's ParamName here contains a space, unlike the other setters, so a caller
    ''' matching on ParamName must use that exact text.
    ''' </summary>
    Public Property StatusKlinis() As SqlTypes.SqlString
        Get
            Return _statusklinis
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Status Klinis", "Status Klinis can't be NULL")
            Else
                _statusklinis = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The patient and agency totals accept any value, including Null and negative amounts. Nothing
    ''' here checks them against each other or against the admin and service amounts.
    ''' </summary>
    Public Property tpasien() As SqlTypes.SqlMoney
        Get
            Return _tpasien
        End Get
        Set(ByVal Value As SqlTypes.SqlMoney)
            _tpasien = Value
        End Set
    End Property

    Public Property tinstansi() As SqlTypes.SqlMoney
        Get
            Return _tinstansi
        End Get
        Set(ByVal Value As SqlTypes.SqlMoney)
            _tinstansi = Value
        End Set
    End Property
    ''' <summary>
    ''' The admin and service amounts are SqlDecimal while the totals above are SqlMoney. Mixing
    ''' them in arithmetic follows SqlTypes conversion rules, and any operation with a Null operand
    ''' yields Null.
    ''' </summary>
    Public Property admpasien() As SqlTypes.SqlDecimal
        Get
            Return _admpasien
        End Get
        Set(ByVal Value As SqlTypes.SqlDecimal)
            _admpasien = Value
        End Set
    End Property

    Public Property adminstansi() As SqlTypes.SqlDecimal
        Get
            Return _adminstansi
        End Get
        Set(ByVal Value As SqlTypes.SqlDecimal)
            _adminstansi = Value
        End Set
    End Property
    ''' <summary>
    ''' ServicePasien and ServiceInstansi are stored separately and never summed or compared in this
    ''' class.
    ''' </summary>
    Public Property ServicePasien() As SqlTypes.SqlDecimal
        Get
            Return _ServicePasien
        End Get
        Set(ByVal Value As SqlTypes.SqlDecimal)
            _ServicePasien = Value
        End Set
    End Property

    Public Property ServiceInstansi() As SqlTypes.SqlDecimal
        Get
            Return _ServiceInstansi
        End Get
        Set(ByVal Value As SqlTypes.SqlDecimal)
            _ServiceInstansi = Value
        End Set
    End Property
    ''' <summary>
    ''' The discharge summary texts accept Null, so a note can be cleared as well as replaced.
    ''' Neither Null nor length is checked.
    ''' </summary>
    Public Property ResumeKeterangan() As SqlTypes.SqlString
        Get
            Return _resumeKeterangan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _resumeKeterangan = Value
        End Set
    End Property
    Public Property ResumeTindakanTerapi() As SqlTypes.SqlString
        Get
            Return _resumeTindakanTerapi
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _resumeTindakanTerapi = Value
        End Set
    End Property
    Public Property ResumeSaran() As SqlTypes.SqlString
        Get
            Return _resumeSaran
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _resumeSaran = Value
        End Set
    End Property
    Public Property ResumeObat() As SqlTypes.SqlString
        Get
            Return _resumeObat
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _resumeObat = Value
        End Set
    End Property
End Class
