Public Class TindakkanRI
    Inherits BRInteractionBase

#Region " Private Instance Variable "

    ''' <summary>
    ''' A field that is never set keeps the Sql type's default, which is Null, and is sent to the
    ''' procedures as database NULL. Most property setters refuse Null, but the fields themselves
    ''' can still hold it.
    ''' </summary>
    Private _kdtindakan As SqlTypes.SqlString
    Private _kdgolopr As SqlTypes.SqlString
    Private _kdanestesi As SqlTypes.SqlString
    Private _noreg As SqlTypes.SqlString
    Private _usrupdate As SqlTypes.SqlString
    Private _usrinsert As SqlTypes.SqlString
    Private _jammulaiopr As SqlTypes.SqlString
    Private _jamakhiropr As SqlTypes.SqlString
    Private _kddropr As SqlTypes.SqlString
    Private _kddranes As SqlTypes.SqlString
    Private _keterangan As SqlTypes.SqlString
    ''' <summary>
    ''' The two operation dates have setters with no Null check, so they can be cleared with
    ''' SqlDateTime.Null and reach the procedures as NULL.
    ''' </summary>
    Private _tglmulaioperasi As SqlTypes.SqlDateTime
    Private _tglakhiroperasi As SqlTypes.SqlDateTime
    Private _tglupdate As SqlTypes.SqlDateTime
    Private _tglinsert As SqlTypes.SqlDateTime
    ''' <summary>
    ''' The row key for Update and Delete. It is refreshed from the insert procedure's output
    ''' parameter only when Insert gets past ExecuteNonQuery; a failed Insert leaves the previous
    ''' value in place.
    ''' </summary>
    Private _counter As SqlTypes.SqlDecimal
    Private _cito As SqlTypes.SqlBoolean
    ''' <summary>
    ''' Like the two operation dates, _kdspesialisasi and _kdtempatopr accept Null through their
    ''' setters.
    ''' </summary>
    Private _kdspesialisasi As SqlTypes.SqlString
    Private _kdtempatopr As SqlTypes.SqlString

#End Region

#Region " Constructors "

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the connection string in the inherited ConnectionString property. Nothing else is
    ''' initialised, so every field starts out Null.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        Me.ConnectionString = strConnectionString
    End Sub

#End Region

#Region " Hal standar class insert, update delete retrieve "

    Public Overrides Function Insert() As Boolean

        Dim retVal As Boolean
        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cmdToExecute.CommandText = "spri_tindakan_insert"

        ' mengeset type properti yang disimpan di store procedure adalah tipe Stored Procedure
        cmdToExecute.CommandType = CommandType.StoredProcedure

        ' menghubungkan command dengan koneksi
        cmdToExecute.Connection = _mainConnection

        Try

            'list paramater
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Output, True, 18, 0, "", DataRowVersion.Proposed, _counter))
            ' @noreg is Char 15 and the code parameters are Char 10. SqlParameter truncates longer
            ' input strings to Size, so a 12-character code reaches the procedure as its first 10
            ' characters instead of raising an error.
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kdtindakan", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdtindakan))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kdgolopr", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdgolopr))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kdanestesi", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdanestesi))
            ' Both DateTime parameters use precision 23 and scale 3, the SQL datetime layout. A
            ' Null date passes through as NULL because these fields have no Null check.
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@tglmulaioperasi", SqlDbType.DateTime, 8, ParameterDirection.Input, False, 23, 3, "", DataRowVersion.Proposed, _tglmulaioperasi))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@tglakhiroperasi", SqlDbType.DateTime, 8, ParameterDirection.Input, False, 23, 3, "", DataRowVersion.Proposed, _tglakhiroperasi))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kddropr", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddropr))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kddranes", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddranes))
            ' Both time values are Char 5, so only the first five characters of each string are
            ' kept.
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@jammulaiopr", SqlDbType.Char, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jammulaiopr))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@jamakhiropr", SqlDbType.Char, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jamakhiropr))
            ' @cito is a Bit, so a SqlBoolean True goes through as 1 and False as 0.
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@cito", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _cito))
            ' @keterangan is NVarChar 120 and is the only Unicode parameter in this list.
            ' Non-ASCII text survives here, while the Char and VarChar codes are sent as
            ' non-Unicode.
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@keterangan", SqlDbType.NVarChar, 120, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _keterangan))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kdspesialisasi", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdspesialisasi))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kdtempatopr", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdtempatopr))
            ' Both user fields are sent on insert; Update below sends only @usrupdate.
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@usrinsert", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _usrinsert))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _usrupdate))


            ' open connection.
            _mainConnection.Open()

            'eksekusi query
            cmdToExecute.ExecuteNonQuery()
            ' Reads the procedure's output back. Because @counter is declared as Decimal with
            ' precision 18 and scale 0, a returned 42 lands here as SqlDecimal 42. This direct
            ' assignment skips the Counter setter's Null check.
            _counter = cmdToExecute.Parameters("@counter").Value

            ' Reached only when ExecuteNonQuery did not throw. Its affected-row count is not
            ' examined, so True means no exception occurred, not that a particular number of rows
            ' changed.
            retVal = True

        Catch ex As Exception
            ' kirim error ke Global Error Handler
            ExceptionManager.Publish(ex)
        Finally
            ' tutup koneksi
            _mainConnection.Close()
            ' The command is disposed after the connection is closed, and the connection object
            ' stays in place for the next call.
            cmdToExecute.Dispose()
        End Try
        ' Both success and failure end here, so a False result means an exception has already been
        ' published.
        Return retVal
    End Function

    Public Overrides Function Update() As Boolean
        Dim retVal As Boolean

        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand
        cmdToExecute.CommandText = "spri_tindakan_update"

        ' mengeset type properti dari store procedure adalah tipe Stored Procedure
        cmdToExecute.CommandType = CommandType.StoredProcedure

        ' menghubungkan command object dengan koneksi
        cmdToExecute.Connection = _mainConnection


        Try
            ' menambahkan parameter-parameter ke object command
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kdtindakan", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdtindakan))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kdgolopr", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdgolopr))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kdanestesi", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdanestesi))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@tglmulaioperasi", SqlDbType.DateTime, 8, ParameterDirection.Input, False, 23, 3, "", DataRowVersion.Proposed, _tglmulaioperasi))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@tglakhiroperasi", SqlDbType.DateTime, 8, ParameterDirection.Input, False, 23, 3, "", DataRowVersion.Proposed, _tglakhiroperasi))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kddropr", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddropr))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kddranes", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddranes))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@jammulaiopr", SqlDbType.Char, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jammulaiopr))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@jamakhiropr", SqlDbType.Char, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jamakhiropr))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@cito", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _cito))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@keterangan", SqlDbType.NVarChar, 120, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _keterangan))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kdspesialisasi", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdspesialisasi))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kdtempatopr", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdtempatopr))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _usrupdate))

            ' membuka koneksi database
            _mainConnection.Open()
            ' Eksekusi query
            cmdToExecute.ExecuteNonQuery()
            ' As in Insert, True only means that no exception occurred.
            retVal = True

        Catch ex As Exception
            ' kirim error ke Global Error Handler
            ExceptionManager.Publish(ex)
        Finally
            ' tutup koneksi
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
        Return retVal

    End Function

    Public Overrides Function Delete() As Boolean

        Dim retVal As Boolean
        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cmdToExecute.CommandText = "spri_tindakan_delete"

        ' mengeset type properti yang disimpan pada store procedure adalah tipe stored Procedure
        cmdToExecute.CommandType = CommandType.StoredProcedure

        ' menghubungkan ke object command
        cmdToExecute.Connection = _mainConnection

        Try
            'list parameter
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))

            ' membuka koneksi database
            _mainConnection.Open()

            ' eksekusi
            cmdToExecute.ExecuteNonQuery()
            retVal = True

        Catch ex As Exception

            ' kirim error ke Global Error Handler
            ExceptionManager.Publish(ex)
        Finally

            ' tutup koneksi
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Fills a new DataTable named ri_tindakan with the rows the procedure returns for the current
    ''' _noreg. On an exception, the Return inside Try is never reached and the function ends
    ''' without a value, so the caller receives Nothing rather than an empty table.
    ''' </summary>
    Public Function SelectByNoReg() As DataTable

        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand

        cmdToExecute.CommandText = "spri_tindakan_SelectByNoReg"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim retVal As DataTable = New DataTable("ri_tindakan")
        ' The adapter wraps this same command, so the parameter added below is the one Fill uses.
        Dim myAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)

        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            ' The connection is opened explicitly, so Fill leaves it open and the Finally block is
            ' what closes it.
            _mainConnection.Open()
            myAdapter.Fill(retVal)

            ' The Finally block runs before this return completes, so the caller gets the filled
            ' table with the connection already closed.
            Return retVal

        Catch ex As Exception

            ' kirim error ke Global Error Handler
            ExceptionManager.Publish(ex)
        Finally

            ' tutup koneksi
            _mainConnection.Close()
            cmdToExecute.Dispose()
            ' Disposing the adapter and command does not clear the rows already copied into
            ' retVal.
            myAdapter.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Follows the same pattern as SelectByNoReg but adds no parameter, so the instance's fields
    ''' have no effect on the result. Like SelectByNoReg, it returns Nothing when an exception is
    ''' published.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable

        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand
        cmdToExecute.CommandText = "spri_tindakan_selectall"

        ' mengeset tipe properti pada store procedure adalah Stored Procedure
        cmdToExecute.CommandType = CommandType.StoredProcedure

        ' membuat tabel
        Dim retVal As DataTable = New DataTable("ri_tindakan")

        ' mmebuat object adapter
        Dim myAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)

        ' menghubungkan object command dengan koneksi
        cmdToExecute.Connection = _mainConnection

        Try
            '' membuka koneksi
            _mainConnection.Open()

            ' mengisi tabel dengan hasil query
            myAdapter.Fill(retVal)

            ' menampilkan hasil
            Return (retVal)

        Catch ex As Exception

            ' Kirim error ke Global Error Handler
            ExceptionManager.Publish(ex)
        Finally

            ' tutup koneksi
            _mainConnection.Close()
            cmdToExecute.Dispose()
            myAdapter.Dispose()
        End Try


    End Function


#End Region

#Region " Hal standar Property "

    ''' <summary>
    ''' Setting a key here lets Update or Delete target an existing row without calling Insert
    ''' first.
    ''' </summary>
    Public Property Counter() As SqlTypes.SqlDecimal
        Get
            Return _counter
        End Get
        Set(ByVal Value As SqlTypes.SqlDecimal)
            ' Null is the only value refused; zero and negative keys pass unchecked.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Counter", _
                    "Counter can't be NULL")
            Else
                _counter = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' noreg is also the filter for SelectByNoReg, so set it before that call. The setter refuses
    ''' Null, but a field that was never set still holds Null.
    ''' </summary>
    Public Property noreg() As SqlTypes.SqlString
        Get
            Return _noreg
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("noreg", _
                    "NoReg can't be NULL")
            Else
                _noreg = Value
            End If
        End Set
    End Property

    Public Property KdGolOpr() As SqlTypes.SqlString
        Get
            Return _kdgolopr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdGolOpr", _
                    "Kode Golongan Operasi can't be NULL")
            Else
                _kdgolopr = Value
            End If
        End Set
    End Property

    Public Property KdAnestesi() As SqlTypes.SqlString
        Get
            Return _kdanestesi
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdAnestesi", _
                    "Kode Anestesi can't be NULL")
            Else
                _kdanestesi = Value
            End If
        End Set
    End Property

    Public Property KdTindakan() As SqlTypes.SqlString
        Get
            Return _kdtindakan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdTindakan", _
                    "Kode Tindakan can't be NULL")
            Else
                _kdtindakan = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' This setter has no Null check, unlike most setters here, so the date can be cleared.
    ''' </summary>
    Public Property TglMulaiOperasi() As SqlTypes.SqlDateTime
        Get
            Return _tglmulaioperasi
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _tglmulaioperasi = Value
        End Set

    End Property

    Public Property TglAkhirOperasi() As SqlTypes.SqlDateTime
        Get
            Return _tglakhiroperasi
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _tglakhiroperasi = Value
        End Set

    End Property

    Public Property KdDrOpr() As SqlTypes.SqlString
        Get
            Return _kddropr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kddropr", _
                    "Kode Dokter Operasi can't be NULL")
            Else
                _kddropr = Value
            End If
        End Set
    End Property

    Public Property KdDrAnes() As SqlTypes.SqlString
        Get
            Return _kddranes
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kddranes", _
                    "Kode Dokter Anestesi can't be NULL")
            Else
                _kddranes = Value
            End If
        End Set
    End Property

    Public Property JamMulaiOpr() As SqlTypes.SqlString
        Get
            Return _jammulaiopr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jammulaiopr", _
                    "Jam Mulai Operasi can't be NULL")
            Else
                _jammulaiopr = Value
            End If
        End Set
    End Property

    Public Property JamAkhirOpr() As SqlTypes.SqlString
        Get
            Return _jamakhiropr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jamakhiropr", _
                    "Jam Akhir Operasi can't be NULL")
            Else
                _jamakhiropr = Value
            End If
        End Set
    End Property

    Public Property Cito() As SqlTypes.SqlBoolean
        Get
            Return _cito
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("cito", _
                    "Cito can't be NULL")
            Else
                _cito = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Null is refused, so an empty remark has to be passed as an empty SqlString rather than Null.
    ''' </summary>
    Public Property Keterangan() As SqlTypes.SqlString
        Get
            Return _keterangan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Keterangan", _
                    "Keterangan can't be NULL")
            Else
                _keterangan = Value
            End If
        End Set
    End Property

    Public Property Tglupdate() As SqlTypes.SqlDateTime
        Get
            Return _tglupdate
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglupdate", _
                    "Tglupdate can't be NULL")
            Else
                _tglupdate = Value
            End If
        End Set
    End Property

    Public Property Tglinsert() As SqlTypes.SqlDateTime
        Get
            Return _tglinsert
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglinsert", _
                    "Tglinsert can't be NULL")
            Else
                _tglinsert = Value
            End If
        End Set
    End Property

    Public Property Usrupdate() As SqlTypes.SqlString
        Get
            Return _usrupdate
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Usrupdate", _
                    "Usrupdate can't be NULL")
            Else
                _usrupdate = Value
            End If
        End Set
    End Property

    Public Property Usrinsert() As SqlTypes.SqlString
        Get
            Return _usrinsert
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Usrinsert", _
                    "Usrinsert can't be NULL")
            Else
                _usrinsert = Value
            End If
        End Set
    End Property

    Public Property KdSpesialisasi() As SqlTypes.SqlString
        Get
            Return _kdspesialisasi
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _kdspesialisasi = Value
        End Set
    End Property

    Public Property KdTempatOpr() As SqlTypes.SqlString
        Get
            Return _kdtempatopr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _kdtempatopr = Value
        End Set
    End Property

#End Region


End Class
