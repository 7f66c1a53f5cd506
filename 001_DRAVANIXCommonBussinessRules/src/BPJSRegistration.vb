Imports System.Data.SqlClient
Imports System.Data.SqlTypes

''' <summary>
''' Business object for national insurance registration rows. Every database method opens the shared
''' _mainConnection and closes it in Finally. Errors are published and not rethrown, so callers see
''' False, Nothing or a default value instead of an exception.
''' </summary>
Public Class BPJSRegistration
    Inherits DRAVANIX.Common.BussinessRules.BRInteractionBase

    Private _NoReg As SqlString
    ''' <summary>
    ''' Sql fields start as Null and go to the database as NULL until set. The Boolean and Decimal
    ''' fields start as False and 0.
    ''' </summary>
    Private _AsalPasien, _NoKartu, _norm, _nama, _sex, _nik As SqlString
    Private _SKTM, _PISAT, _kdinstansi, _PPKTK, _LokasiKasus As SqlString
    Private _TMT, _TAT As SqlString
    Private _asalrujukan As SqlString
    ''' <summary>
    ''' _NoSEP is read by Insert, Update, Delete, UpdateTglPulang, UpdatePrintCount, IsSEPExist,
    ''' SelectCekRujukan, InsertRujukan and UpdateRujukan. _Keterangan is read only by
    ''' InsertPengajuan.
    ''' </summary>
    Private _NoSEP, _NoRujukan, _Keterangan, _SKDP As SqlString
    ''' <summary>
    ''' _TglSEP is read only by InsertPengajuan. _TglRujukan goes to Insert, Update, InsertRujukan
    ''' and UpdateRujukan. _TglPulang goes to Insert, Update and UpdateTglPulang. _TglLahir goes to
    ''' Insert and Update only.
    ''' </summary>
    Private _TglSEP, _TglRujukan, _TglLahir, _TglPulang As SqlDateTime
    Private _KdRujukan, _NmRujukan, _JnsPeserta, _JnsPelayanan, _KdKlsTanggungan, _NmKlsTanggungan As SqlString
    Private _kdKlsRawat, _nmKlsRawat, _KdPoliklinik, _NmPoliklinik, _KdDiagnosa, _NmDiagnosa, _Keluhan, _Catatan, _KetKLL As SqlString
    ''' <summary>
    ''' Insert, Update and InsertRujukan send both users. Delete, DeleteRujukan, UpdateTglPulang and
    ''' UpdateRujukan send only the updating user.
    ''' </summary>
    Private _usrInsert, _usrUpdate As SqlString
    Private _calTglSep, _notlp, _penjamin, _usrprint, _TglKLL, _dinsos As SqlString
    Private _tglInsert, _tglUpdate, _tglCetakKartu, _tglprint As SqlDateTime
    ''' <summary>
    ''' _isBridging is held for callers only; no method here sends it.
    ''' </summary>
    Private _isBridging, _isCOB, _isKasus, _isApprove, _isEksekutif, _isKatarak, _isSuplesi, _isPRB As Boolean
    ''' <summary>
    ''' _counter is Decimal, so an unset counter sends 0 to UpdatePengajuan rather than NULL.
    ''' </summary>
    Private _noUrut, _counter, _printcount As Decimal

    'RUJUKAN
    Private _tipeRujukan, _RujukKe, _PoliKe, _DiagRujukan As SqlString
    'DATA KLL
    Private _isdeleted As Boolean
    ''' <summary>
    ''' _Propinsi, _kabupaten, _Kecamatan and _noSuplesi are sent by both Insert and Update. _kdDPJP
    ''' and _nmDPJP are sent by both as well.
    ''' </summary>
    Private _Propinsi, _kabupaten, _Kecamatan, _noSuplesi, _kdDPJP, _nmDPJP, _noKunjungan As SqlString


#Region " Constructor and Inherited Method "

    ''' <summary>
    ''' ConnectionString is not assigned here. It has to be set before any method that opens the
    ''' connection is called.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the inherited ConnectionString. The _mainConnection used by every method below is
    ''' inherited and is not created in this class.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)

        ConnectionString = strConnectionString
    End Sub

    'insert
    Public Overrides Function Insert() As Boolean
        ' A fresh command is built on each call and bound to the shared connection. Finally
        ' disposes the command, while the connection object stays for later calls.
        Dim cmd As SqlCommand = New SqlCommand

        ' With StoredProcedure, CommandText holds only the procedure name. No SQL text is
        ' assembled here, so values never go into a statement string.
        cmd.CommandText = "sprs_bpjsInsert"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            ' Parameters bind by name, so their order here does not matter, but each name must
            ' match a parameter of sprs_bpjsInsert. Null Sql values go to the database as NULL.
            With cmd.Parameters
                ' AddWithValue infers the SqlDbType from each value's .NET type: SqlString as
                ' NVarChar, SqlDateTime as DateTime, Boolean as Bit and Decimal as Decimal.
                .AddWithValue("@Noreg", _NoReg)
                .AddWithValue("@AsalPasien", _AsalPasien)
                .AddWithValue("@norm", _norm)
                .AddWithValue("@NoKartu", _NoKartu)
                .AddWithValue("@NIK", _nik)
                .AddWithValue("@Nama", _nama)
                .AddWithValue("@Sex", _sex)

                .AddWithValue("@TglLahir", _TglLahir)
                .AddWithValue("@pisat", _PISAT)

                .AddWithValue("@NoSEP", _NoSEP)
                ' @TglSEP is bound to the calTglSep string, not the TglSEP date. calTglSep must be
                ' set before Insert. InsertPengajuan is the method that sends TglSEP.
                .AddWithValue("@TglSEP", _calTglSep)

                .AddWithValue("@NoRujukan", _NoRujukan)
                .AddWithValue("@TglRujukan", _TglRujukan)
                .AddWithValue("@KdRujukan", _KdRujukan)
                .AddWithValue("@NmRujukan", _NmRujukan)
                .AddWithValue("@JnsPelayanan", _JnsPelayanan)
                .AddWithValue("@JnsPeserta", _JnsPeserta)
                .AddWithValue("@KdKlsTanggungan", _KdKlsTanggungan)
                .AddWithValue("@NmKlsTanggungan", _NmKlsTanggungan)
                .AddWithValue("@KdPoliklinik", _KdPoliklinik)
                .AddWithValue("@NmPoliklinik", _NmPoliklinik)
                .AddWithValue("@KdDiagnosa", _KdDiagnosa)
                .AddWithValue("@NmDiagnosa", _NmDiagnosa)
                .AddWithValue("@Keluhan", _Keluhan)
                .AddWithValue("@Catatan", _Catatan)
                ' This reads the usrInsert property, not the field. Its getter returns _usrInsert
                ' unchanged, so the value sent is the same either way.
                .AddWithValue("@usrInsert", usrInsert)
                .AddWithValue("@tglinsert", _tglInsert)
                .AddWithValue("@usrUpdate", usrUpdate)
                .AddWithValue("@tglUpdate", _tglUpdate)

                ' _isdeleted is a plain Boolean, so @isdeleted can never be NULL here. It is False
                ' unless isDeleted was set.
                .AddWithValue("@isdeleted", _isdeleted)

                .AddWithValue("@KdKlsRawat", _kdKlsRawat)
                .AddWithValue("@NmKlsRawat", _nmKlsRawat)
                .AddWithValue("@tglpulang", _TglPulang)
                ' Like the other Boolean flags, an unset _isCOB goes out as bit False rather than
                ' NULL.
                .AddWithValue("@iscob", _isCOB)

                .AddWithValue("@iskasus", _isKasus)

                .AddWithValue("@ppktk", _PPKTK)

                .AddWithValue("@tglcetakkartu", _tglCetakKartu)

                .AddWithValue("@tmt", _TMT)
                .AddWithValue("@tat", _TAT)

                .AddWithValue("@usrPrint", _usrprint)
                ' No property of this class exposes _tglprint, and no method assigns it. It
                ' therefore stays Null and @tgllastprint receives NULL.
                .AddWithValue("@tgllastprint", _tglprint)
                ' No member of this class assigns _printcount, so Insert always sends 0 here.
                .AddWithValue("@printcount", _printcount)

                .AddWithValue("@asalrujukan", _asalrujukan)

                ' penjamin and notlp are set as String. An empty string is sent as an empty
                ' string, while a Nothing is sent as NULL.
                .AddWithValue("@penjamin", _penjamin)
                .AddWithValue("@notlp", _notlp)

                ' This is the Boolean behind the isEksekutif property. Whatever text the caller
                ' set has already been converted, so it arrives as bit True or False.
                .AddWithValue("@isEksekutif", _isEksekutif)

                .AddWithValue("@tglKLL", _TglKLL)
                .AddWithValue("@KetKLL", _KetKLL)
                .AddWithValue("@Propinsi", _Propinsi)
                .AddWithValue("@Kabupaten", _kabupaten)
                .AddWithValue("@Kecamatan", _Kecamatan)

                .AddWithValue("@skdp", _SKDP)

                ' The flag and the number are sent independently. A NoSuplesi value paired with
                ' isSuplesi False is passed through unchanged.
                .AddWithValue("@suplesi", _isSuplesi)
                .AddWithValue("@nosuplesi", _noSuplesi)

                .AddWithValue("@isPRB", _isPRB)

                'BPJS2017
                .AddWithValue("@kdDPJP", _kdDPJP)
                .AddWithValue("@nmDPJP", _nmDPJP)
                .AddWithValue("@noKunjungan", _noKunjungan)
                .AddWithValue("@isKatarak", _isKatarak)

                .AddWithValue("@dinsos", _dinsos)

            End With

            ' _mainConnection is shared by every method and must be closed on entry, since Open on
            ' an open connection throws. Finally closes it whether the call succeeded or not.
            _mainConnection.Open()
            ' The affected-row count that ExecuteNonQuery returns is discarded. True below means
            ' no exception was raised, not that a row was written.
            cmd.ExecuteNonQuery()

            ' Only this path returns True. After a published exception the function leaves the Try
            ' and returns False.
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            ' Close may be called on a connection that is already closed without throwing. This
            ' still runs when Open itself failed.
            _mainConnection.Close()
            ' cmd is disposed even when Open or ExecuteNonQuery throws.
            cmd.Dispose()
        End Try
    End Function

    'update
    Public Overrides Function Update() As Boolean
        ' Follows the same pattern as Insert against sprs_bpjsUpdate: a new command on the shared
        ' connection, True only when execution returns without an exception, and False after one
        ' is published.
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprs_bpjsUpdate"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            ' Unlike Insert, no @skdp, @isPRB, @noKunjungan or @dinsos is sent. Stored procedure
            ' parameters bind by name, not order, so this list must match what sprs_bpjsUpdate
            ' declares.
            With cmd.Parameters
                ' The same identifying values as in Insert are sent. Which of them the match uses
                ' is decided inside sprs_bpjsUpdate, not in this class.
                .AddWithValue("@Noreg", _NoReg)
                .AddWithValue("@AsalPasien", _AsalPasien)
                .AddWithValue("@norm", _norm)
                .AddWithValue("@NoKartu", _NoKartu)
                .AddWithValue("@NIK", _nik)
                .AddWithValue("@Nama", _nama)
                .AddWithValue("@Sex", _sex)

                .AddWithValue("@TglLahir", _TglLahir)
                .AddWithValue("@pisat", _PISAT)

                .AddWithValue("@NoSEP", _NoSEP)
                ' As in Insert, @TglSEP takes calTglSep, not TglSEP.
                .AddWithValue("@TglSEP", _calTglSep)

                .AddWithValue("@NoRujukan", _NoRujukan)
                .AddWithValue("@TglRujukan", _TglRujukan)
                .AddWithValue("@KdRujukan", _KdRujukan)
                .AddWithValue("@NmRujukan", _NmRujukan)
                .AddWithValue("@JnsPelayanan", _JnsPelayanan)
                .AddWithValue("@JnsPeserta", _JnsPeserta)
                .AddWithValue("@KdKlsTanggungan", _KdKlsTanggungan)
                .AddWithValue("@NmKlsTanggungan", _NmKlsTanggungan)
                .AddWithValue("@KdPoliklinik", _KdPoliklinik)
                .AddWithValue("@NmPoliklinik", _NmPoliklinik)
                .AddWithValue("@KdDiagnosa", _KdDiagnosa)
                .AddWithValue("@NmDiagnosa", _NmDiagnosa)
                .AddWithValue("@Keluhan", _Keluhan)
                .AddWithValue("@Catatan", _Catatan)
                ' Both users go out on update too. An unset usrInsert is sent as NULL in this
                ' call.
                .AddWithValue("@usrInsert", usrInsert)
                .AddWithValue("@tglinsert", _tglInsert)
                .AddWithValue("@usrUpdate", usrUpdate)
                .AddWithValue("@tglUpdate", _tglUpdate)

                .AddWithValue("@isdeleted", _isdeleted)

                .AddWithValue("@KdKlsRawat", _kdKlsRawat)
                .AddWithValue("@NmKlsRawat", _nmKlsRawat)
                .AddWithValue("@tglpulang", _TglPulang)
                .AddWithValue("@iscob", _isCOB)

                .AddWithValue("@iskasus", _isKasus)

                .AddWithValue("@ppktk", _PPKTK)

                .AddWithValue("@tglcetakkartu", _tglCetakKartu)

                .AddWithValue("@tmt", _TMT)
                .AddWithValue("@tat", _TAT)

                .AddWithValue("@usrPrint", _usrprint)
                .AddWithValue("@tgllastprint", _tglprint)
                .AddWithValue("@printcount", _printcount)

                .AddWithValue("@asalrujukan", _asalrujukan)

                .AddWithValue("@penjamin", _penjamin)
                .AddWithValue("@notlp", _notlp)

                .AddWithValue("@isEksekutif", _isEksekutif)
                .AddWithValue("@tglKLL", _TglKLL)
                .AddWithValue("@KetKLL", _KetKLL)
                .AddWithValue("@Propinsi", _Propinsi)
                .AddWithValue("@Kabupaten", _kabupaten)
                .AddWithValue("@Kecamatan", _Kecamatan)

                .AddWithValue("@suplesi", _isSuplesi)
                .AddWithValue("@nosuplesi", _noSuplesi)

                'BPJS2017
                .AddWithValue("@isKatarak", _isKatarak)
                .AddWithValue("@kdDPJP", _kdDPJP)
                .AddWithValue("@nmDPJP", _nmDPJP)

            End With

            _mainConnection.Open()
            ' A key that matches no row still leads to True, since the row count from
            ' ExecuteNonQuery is not checked.
            cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    'insert pengajuan
    Public Function InsertPengajuan()
        ' The function is declared without a return type, so the result is an Object. It is boxed
        ' True after the call runs, and Nothing after a published exception.
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprs_bpjsInsertPengajuan"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                .AddWithValue("@NoKartu", _NoKartu)
                ' Here the SqlDateTime TglSEP is sent. A Null TglSEP reaches the procedure as
                ' NULL, even when calTglSep holds text.
                .AddWithValue("@TglSEP", _TglSEP)
                .AddWithValue("@Nama", _nama)
                .AddWithValue("@kdjenispelayanan", _JnsPelayanan)
                ' @nmjenispelayanan receives AsalPasien, and @petugas receives usrInsert. Both
                ' properties must hold those values before the call.
                .AddWithValue("@nmjenispelayanan", _AsalPasien)
                .AddWithValue("@Keterangan", _Keterangan)
                ' _isApprove is a plain Boolean, so an approval flag that was never set is sent as
                ' False.
                .AddWithValue("@isApprove", _isApprove)
                .AddWithValue("@petugas", _usrInsert)
            End With

            _mainConnection.Open()
            cmd.ExecuteNonQuery()

            ' The caller receives True boxed as Object. A failure does not yield False but
            ' Nothing, because no Return runs.
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    'update pengajuan
    Public Function UpdatePengajuan()
        ' This also returns Object: True on success and Nothing after a published exception.
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprs_bpjsUpdatePengajuan"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                ' The row is picked by counter together with NoKartu. Only the approval flag is
                ' sent as the new value.
                .AddWithValue("@counter", _counter)
                .AddWithValue("@NoKartu", _NoKartu)
                .AddWithValue("@isApprove", _isApprove)
            End With

            _mainConnection.Open()
            ' If no row matches counter and NoKartu, the method still returns True, because the
            ' affected-row count is not read.
            cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    'delete
    Public Overrides Function Delete() As Boolean
        ' Returns Boolean like Insert. What deleting means for the stored row is decided by
        ' sprs_bpjsDelete.
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprs_bpjsDelete"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                ' Noreg, AsalPasien and NoSEP are sent together. Any of them left Null goes to the
                ' procedure as NULL.
                .AddWithValue("@Noreg", _NoReg)
                .AddWithValue("@AsalPasien", _AsalPasien)
                .AddWithValue("@NoSEP", _NoSEP)
                ' Besides the identifying values, only the updating user is sent. It is read from
                ' the usrUpdate field.
                .AddWithValue("@usrUpdate", _usrUpdate)

            End With

            _mainConnection.Open()
            cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    'delete rujukan
    Public Function DeleteRujukan()
        ' Declared without a return type, so the result is True on success and Nothing after a
        ' published exception.
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprs_bpjsDeleteRujukan"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                ' NoRujukan alone names the referral here. NoSEP is not sent, unlike in
                ' InsertRujukan and UpdateRujukan.
                .AddWithValue("@NoRujukan", _NoRujukan)
                ' The flag goes through as the caller set it; it is not forced to True here.
                .AddWithValue("@isDeleted", _isdeleted)
                .AddWithValue("@usrUpdate", _usrUpdate)

            End With

            _mainConnection.Open()
            cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ' update tgl pulang
    Public Function UpdateTglPulang() As Boolean
        ' Only the identifying values, TglPulang and the updating user are sent. Other fields set
        ' on the object have no effect on this call.
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprs_bpjsUpdateTglPulang"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                .AddWithValue("@Noreg", _NoReg)
                .AddWithValue("@AsalPasien", _AsalPasien)
                .AddWithValue("@NoSEP", _NoSEP)
                ' A Null TglPulang goes out as NULL. No check on the value is made in this method.
                .AddWithValue("@tglPulang", _TglPulang)
                .AddWithValue("@usrUpdate", usrUpdate)
            End With
            _mainConnection.Open()
            cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ' update print count
    Public Function UpdatePrintCount(ByVal strUsrPrint As String) As Boolean
        ' Only NoSEP and the printing user are sent. No count or print date goes from this class
        ' to the procedure.
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprs_bpjsUpdatePrintCount"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                ' NoSEP alone identifies the letter for this call.
                .AddWithValue("@NoSEP", _NoSEP)
                ' If strUsrPrint is Nothing, the parameter Value is null. SqlClient treats that as
                ' a parameter not supplied, not as NULL.
                .AddWithValue("@usrPrint", strUsrPrint)
            End With
            _mainConnection.Open()
            cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    'check is sep exist
    Public Function IsSEPExist() As SqlBoolean
        ' The SqlBoolean result lets a caller tell a failed lookup (IsNull) apart from a SEP that
        ' was not found (IsFalse).
        Dim cmd As SqlCommand = New SqlCommand
        ' The adapter is assigned before Try, so the Dispose call in Finally never meets Nothing.
        Dim da As SqlDataAdapter
        cmd.CommandText = "sprs_bpjs_SelectOnebySEP"
        cmd.CommandType = CommandType.StoredProcedure
        ' The returned rows are only counted. The table name bpjs_reg has no effect on the result.
        Dim dt As DataTable = New DataTable("bpjs_reg")
        ' The adapter keeps a reference to cmd, so assigning the connection on the next line still
        ' applies when Fill runs.
        da = New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            ' Only NoSEP is sent. Other fields on the object do not affect the lookup.
            cmd.Parameters.AddWithValue("@nosep", _NoSEP)

            _mainConnection.Open()
            ' Fill finds the connection already open and leaves it open. The Finally block then
            ' closes it.
            da.Fill(dt)

            ' Any returned row counts as existing. On an exception neither Return runs, and the
            ' function returns the default SqlBoolean, which is Null.
            If dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try

    End Function

    'call Select No sep
    Public Function SelectCekRujukan() As DataTable
        ' Returns the filled table on success. After a published exception no Return runs, so the
        ' caller gets Nothing.
        Dim cmd As SqlCommand = New SqlCommand
        Dim da As SqlDataAdapter
        cmd.CommandText = "sprs_cekRujukan"
        cmd.CommandType = CommandType.StoredProcedure
        ' ttidur is only the DataTable's TableName. Fill adds the columns from whatever result set
        ' sprs_cekRujukan returns.
        Dim dt As DataTable = New DataTable("ttidur")
        da = New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            ' Sent as a fixed-length char of size 30, so a longer number is cut to 30 characters.
            cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@noSEP", System.Data.SqlDbType.Char, 30, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _NoSEP))

            _mainConnection.Open()
            da.Fill(dt)

            ' Finally runs before the caller receives dt. Disposing the command and adapter does
            ' not empty the table that was already filled.
            Return dt

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    'insert rujukan
    Public Function InsertRujukan()
        ' Declared without a return type: True on success, Nothing after a published exception.
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprs_bpjsInsertRujukan"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                ' NoRujukan and NoSEP are the same fields that Insert and Update use. They must
                ' hold this referral's values when the method is called.
                .AddWithValue("@NoRujukan", _NoRujukan)
                .AddWithValue("@NoSEP", _NoSEP)
                .AddWithValue("@TglRujukan", _TglRujukan)
                .AddWithValue("@JnsPelayanan", _JnsPelayanan)
                ' TipeRujukan, RujukKe and PoliKe are read only by InsertRujukan and
                ' UpdateRujukan.
                .AddWithValue("@TipeRujukan", _tipeRujukan)
                .AddWithValue("@RujukKe", _RujukKe)
                .AddWithValue("@PoliKe", _PoliKe)
                ' The referral diagnosis is taken from DiagRujukan, or from KdDiagnosa when
                ' DiagRujukan is not set.
                .AddWithValue("@KdDiagnosaRujukan", If(_DiagRujukan.IsNull, _KdDiagnosa, _DiagRujukan))
                .AddWithValue("@Catatan", _Catatan)
                .AddWithValue("@usrInsert", _usrInsert)
                .AddWithValue("@usrUpdate", _usrUpdate)
                ' The isDeleted flag is sent on insert as well, as the Boolean stands. If it was
                ' never set, it is False.
                .AddWithValue("@isDeleted", _isdeleted)
            End With

            _mainConnection.Open()
            cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    'update rujukan
    Public Function UpdateRujukan()
        ' Declared without a return type: True on success, Nothing after a published exception.
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprs_bpjsUpdateRujukan"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                .AddWithValue("@NoRujukan", _NoRujukan)
                .AddWithValue("@NoSEP", _NoSEP)
                .AddWithValue("@TglRujukan", _TglRujukan)
                .AddWithValue("@JnsPelayanan", _JnsPelayanan)
                .AddWithValue("@TipeRujukan", _tipeRujukan)
                .AddWithValue("@RujukKe", _RujukKe)
                .AddWithValue("@PoliKe", _PoliKe)
                ' Example: with DiagRujukan Null and KdDiagnosa "K30", "K30" is sent. With
                ' DiagRujukan "K29", "K29" is sent whatever KdDiagnosa holds. With both Null, NULL
                ' is sent.
                .AddWithValue("@KdDiagnosaRujukan", If(_DiagRujukan.IsNull, _KdDiagnosa, _DiagRujukan))
                .AddWithValue("@Catatan", _Catatan)
                ' Only usrUpdate is sent as the user, so the inserting user stays out of this
                ' call.
                .AddWithValue("@usrUpdate", _usrUpdate)
            End With

            _mainConnection.Open()
            cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    'Select by nokartu
    Public Function SelectByNoKartu(ByVal appTujuan As String, ByVal tgl As SqlDateTime) As DataTable
        ' Looks up by card number plus two caller-supplied filters. Returns the filled table, or
        ' Nothing after a published exception.
        Dim cmd As SqlCommand = New SqlCommand
        Dim da As SqlDataAdapter
        cmd.CommandText = "sprs_bpjs_SelectForValidationByNoKartu"
        cmd.CommandType = CommandType.StoredProcedure
        Dim dt As DataTable = New DataTable("bpjs_reg")
        da = New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.AddWithValue("@nokartu", _NoKartu)
            ' If appTujuan is Nothing, the parameter Value is null, which SqlClient treats as not
            ' supplied rather than as NULL.
            cmd.Parameters.AddWithValue("@appTujuan", appTujuan)
            ' tgl is a SqlDateTime, so passing SqlDateTime.Null sends NULL.
            cmd.Parameters.AddWithValue("@tgl", tgl)

            _mainConnection.Open()
            da.Fill(dt)

            Return dt

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    'select by norm
    Public Function SelectByNorm(ByVal appTujuan As String, ByVal tgl As SqlDateTime) As DataTable
        ' Works the same as SelectByNoKartu, but is keyed on NoRM and runs
        ' sprs_bpjs_SelectForValidation. Both methods name their table bpjs_reg.
        Dim cmd As SqlCommand = New SqlCommand
        Dim da As SqlDataAdapter
        cmd.CommandText = "sprs_bpjs_SelectForValidation"
        cmd.CommandType = CommandType.StoredProcedure
        Dim dt As DataTable = New DataTable("bpjs_reg")
        da = New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            ' Only NoRM identifies the patient here. NoKartu is not sent.
            cmd.Parameters.AddWithValue("@norm", _norm)
            cmd.Parameters.AddWithValue("@appTujuan", appTujuan)
            cmd.Parameters.AddWithValue("@tgl", tgl)

            _mainConnection.Open()
            da.Fill(dt)

            Return dt

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    'call spSEP_GetMaxSKDP
    'mengembalikan nomor SKDP berikutnya baik nomor pertama, nomor bulan berikutnya ataupun nomor berikutnya
    Public ReadOnly Property NewSKDPNumber(ByVal tglTrans As Date) As SqlString
        'RESULT: "1806xx" pada DataRow Column "skdpMax"
        Get
            ' Because this is a property with a parameter that queries on each read, reading it
            ' twice makes two database calls. If rows change between the reads, the two results
            ' can differ.
            Dim cmd As SqlCommand = New SqlCommand
            Dim da As SqlDataAdapter
            ' strSKDP holds skdpMax from the first row. newSKDP is built from tglTrans plus only
            ' the last two characters of the trimmed strSKDP.
            Dim strSKDP, newSKDP As String
            cmd.CommandText = "spSEP_GetMaxSKDP"
            cmd.CommandType = CommandType.StoredProcedure
            Dim dt As DataTable = New DataTable("bpjs_reg")
            da = New SqlDataAdapter(cmd)
            cmd.Connection = _mainConnection

            Try
                ' @datgltrans carries the full date. Only its year and month appear in the result.
                cmd.Parameters.Add(New System.Data.SqlClient.SqlParameter("@datgltrans", tglTrans))

                _mainConnection.Open()
                da.Fill(dt)

                ' With no row, or after a published exception, the getter ends without a Return.
                ' The caller then gets the default SqlString, which is Null.
                If dt.Rows.Count > 0 Then
                    ' CType throws InvalidCastException when skdpMax is DBNull, and Item throws
                    ' when the column is missing. Either exception is published, and the property
                    ' returns Null.
                    strSKDP = CType(dt.Rows(0).Item("skdpMax"), String)
                    ' An empty or all-blank skdpMax starts the month at 01. A tail that is not
                    ' numeric makes CInt throw, and the exception is published.
                    If Len(Trim(strSKDP)) > 0 Then
                        'NOMOR SKDP YUNG DAH ADA DAN SKARANG TINGGAL MENAMBAH DUA (2) DIGIT TERAKHIR
                        newSKDP = Format(tglTrans, "yy") & Format(tglTrans, "MM") & Format(CInt(Microsoft.VisualBasic.Right(strSKDP.Trim, 2)) + 1, "0#")
                    Else
                        'NOMOR SKDP YANG AKAN KITA BUAT TERNYATA BELUM TERSEDIA/ADA
                        newSKDP = Format(tglTrans, "yy") & Format(tglTrans, "MM") & Format(1, "0#")
                    End If
                    ' Example: a trimmed skdpMax ending in "07" gives yyMM followed by "08", and
                    ' "5" gives "06". A tail of "99" gives "100", making the number seven
                    ' characters long. In both branches the yyMM prefix comes from tglTrans, not
                    ' from skdpMax.
                    Dim result As SqlString = New SqlString(newSKDP)

                    ' Returning from inside Try still runs Finally, so the connection is closed
                    ' before the caller gets the value.
                    Return result
                End If

            Catch ex As Exception
                ExceptionManager.Publish(ex)
            Finally
                _mainConnection.Close()
                cmd.Dispose()
                da.Dispose()
            End Try
        End Get
    End Property
#End Region

#Region " Private Instance Properties "

    ' Pendaftran All
    Public Property NoReg() As SqlString
        Get
            Return _NoReg
        End Get
        Set(ByVal Value As SqlString)
            _NoReg = Value
        End Set
    End Property

    Public Property AsalPasien() As SqlString
        Get
            Return _AsalPasien
        End Get
        Set(ByVal Value As SqlString)
            _AsalPasien = Value
        End Set
    End Property

    ''' <summary>
    ''' Backs _norm. Insert and Update send it, and it is the key for SelectByNorm.
    ''' </summary>
    Public Property NoRM() As SqlString
        Get
            Return _norm
        End Get
        Set(ByVal Value As SqlString)
            _norm = Value
        End Set
    End Property

    Public Property NoKartu() As SqlString
        Get
            Return _NoKartu
        End Get
        Set(ByVal Value As SqlString)
            _NoKartu = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent by Insert, Update and InsertPengajuan.
    ''' </summary>
    Public Property Nama() As SqlString
        Get
            Return _nama
        End Get
        Set(ByVal Value As SqlString)
            _nama = Value
        End Set
    End Property

    Public Property NIK() As SqlString
        Get
            Return _nik
        End Get
        Set(ByVal Value As SqlString)
            _nik = Value
        End Set
    End Property

    Public Property Sex() As SqlString
        Get
            Return _sex
        End Get
        Set(ByVal Value As SqlString)
            _sex = Value
        End Set
    End Property

    'PENDAFTARAN SEP

    Public Property NoSEP() As SqlString
        Get
            Return _NoSEP
        End Get
        Set(ByVal Value As SqlString)
            _NoSEP = Value
        End Set
    End Property

    Public Property NoRujukan() As SqlString
        Get
            Return _NoRujukan
        End Get
        Set(ByVal Value As SqlString)
            _NoRujukan = Value
        End Set
    End Property

    Public Property TglSEP() As SqlDateTime
        Get
            Return _TglSEP
        End Get
        Set(ByVal Value As SqlDateTime)
            _TglSEP = Value
        End Set
    End Property

    Public Property TglRujukan() As SqlDateTime
        Get
            Return _TglRujukan
        End Get
        Set(ByVal Value As SqlDateTime)
            _TglRujukan = Value
        End Set
    End Property

    Public Property TglLahir() As SqlDateTime
        Get
            Return _TglLahir
        End Get
        Set(ByVal Value As SqlDateTime)
            _TglLahir = Value
        End Set
    End Property

    Public Property TglPulang() As SqlDateTime
        Get
            Return _TglPulang
        End Get
        Set(ByVal Value As SqlDateTime)
            _TglPulang = Value
        End Set
    End Property

    Public Property KdRujukan() As SqlString
        Get
            Return _KdRujukan
        End Get
        Set(ByVal Value As SqlString)
            _KdRujukan = Value
        End Set
    End Property

    Public Property NmRujukan() As SqlString
        Get
            Return _NmRujukan
        End Get
        Set(ByVal Value As SqlString)
            _NmRujukan = Value
        End Set
    End Property

    Public Property JnsPelayanan() As SqlString
        Get
            Return _JnsPelayanan
        End Get
        Set(ByVal Value As SqlString)
            _JnsPelayanan = Value
        End Set
    End Property

    Public Property JnsPeserta() As SqlString
        Get
            Return _JnsPeserta
        End Get
        Set(ByVal Value As SqlString)
            _JnsPeserta = Value
        End Set
    End Property

    Public Property KdKlsTanggungan() As SqlString
        Get
            Return _KdKlsTanggungan
        End Get
        Set(ByVal Value As SqlString)
            _KdKlsTanggungan = Value
        End Set
    End Property

    Public Property NmKlsTanggungan() As SqlString
        Get
            Return _NmKlsTanggungan
        End Get
        Set(ByVal Value As SqlString)
            _NmKlsTanggungan = Value
        End Set
    End Property

    Public Property KdKlsRawat() As SqlString
        Get
            Return _kdKlsRawat
        End Get
        Set(ByVal Value As SqlString)
            _kdKlsRawat = Value
        End Set
    End Property

    Public Property NmKlsRawat() As SqlString
        Get
            Return _nmKlsRawat
        End Get
        Set(ByVal Value As SqlString)
            _nmKlsRawat = Value
        End Set
    End Property

    Public Property KdPoliklinik() As SqlString
        Get
            Return _KdPoliklinik
        End Get
        Set(ByVal Value As SqlString)
            _KdPoliklinik = Value
        End Set
    End Property

    Public Property NmPoliklinik() As SqlString
        Get
            Return _NmPoliklinik
        End Get
        Set(ByVal Value As SqlString)
            _NmPoliklinik = Value
        End Set
    End Property

    Public Property KdDiagnosa() As SqlString
        Get
            Return _KdDiagnosa
        End Get
        Set(ByVal Value As SqlString)
            _KdDiagnosa = Value
        End Set
    End Property

    Public Property NmDiagnosa() As SqlString
        Get
            Return _NmDiagnosa
        End Get
        Set(ByVal Value As SqlString)
            _NmDiagnosa = Value
        End Set
    End Property

    Public Property Keluhan() As SqlString
        Get
            Return _Keluhan
        End Get
        Set(ByVal Value As SqlString)
            _Keluhan = Value
        End Set
    End Property

    Public Property Catatan() As SqlString
        Get
            Return _Catatan
        End Get
        Set(ByVal Value As SqlString)
            _Catatan = Value
        End Set
    End Property

    ''' <summary>
    ''' Insert and Update read this property, while InsertPengajuan and InsertRujukan read
    ''' _usrInsert directly. Both routes yield the same value.
    ''' </summary>
    Public Property usrInsert() As SqlString
        Get
            Return _usrInsert
        End Get
        Set(ByVal Value As SqlString)
            _usrInsert = Value
        End Set
    End Property

    ''' <summary>
    ''' Insert, Update and UpdateTglPulang read this property. Delete, DeleteRujukan, InsertRujukan
    ''' and UpdateRujukan read _usrUpdate directly.
    ''' </summary>
    Public Property usrUpdate() As SqlString
        Get
            Return _usrUpdate
        End Get
        Set(ByVal Value As SqlString)
            _usrUpdate = Value
        End Set
    End Property

    Public Property tglInsert() As SqlDateTime
        Get
            Return _tglInsert
        End Get
        Set(ByVal Value As SqlDateTime)
            _tglInsert = Value
        End Set
    End Property

    Public Property tglUpdate() As SqlDateTime
        Get
            Return _tglUpdate
        End Get
        Set(ByVal Value As SqlDateTime)
            _tglUpdate = Value
        End Set
    End Property

    Public Property isBridging() As Boolean
        Get
            Return _isBridging
        End Get
        Set(ByVal Value As Boolean)
            _isBridging = Value
        End Set
    End Property

    Public Property tglCetakKartu() As SqlDateTime
        Get
            Return _tglCetakKartu
        End Get
        Set(ByVal Value As SqlDateTime)
            _tglCetakKartu = Value
        End Set
    End Property

    Public Property TMT() As SqlString
        Get
            Return _TMT
        End Get
        Set(ByVal Value As SqlString)
            _TMT = Value
        End Set
    End Property

    Public Property TAT() As SqlString
        Get
            Return _TAT
        End Get
        Set(ByVal Value As SqlString)
            _TAT = Value
        End Set
    End Property

    Public Property isCOB() As Boolean
        Get
            Return _isCOB
        End Get
        Set(ByVal Value As Boolean)
            _isCOB = Value
        End Set
    End Property

    Public Property isKasus() As Boolean
        Get
            Return _isKasus
        End Get
        Set(ByVal Value As Boolean)
            _isKasus = Value
        End Set
    End Property

    Public Property SKTM() As SqlString
        Get
            Return _SKTM
        End Get
        Set(ByVal Value As SqlString)
            _SKTM = Value
        End Set
    End Property

    Public Property PISAT() As SqlString
        Get
            Return _PISAT
        End Get
        Set(ByVal Value As SqlString)
            _PISAT = Value
        End Set
    End Property

    Public Property KodeInstansi() As SqlString
        Get
            Return _kdinstansi
        End Get
        Set(ByVal Value As SqlString)
            _kdinstansi = Value
        End Set
    End Property

    Public Property PPKTK() As SqlString
        Get
            Return _PPKTK
        End Get
        Set(ByVal Value As SqlString)
            _PPKTK = Value
        End Set
    End Property

    Public Property LokasiKasus() As SqlString
        Get
            Return _LokasiKasus
        End Get
        Set(ByVal Value As SqlString)
            _LokasiKasus = Value
        End Set
    End Property

    Public Property asalrujukan() As SqlString
        Get
            Return _asalrujukan
        End Get
        Set(ByVal Value As SqlString)
            _asalrujukan = Value
        End Set
    End Property

    Public Property Keterangan() As SqlString
        Get
            Return _Keterangan
        End Get
        Set(ByVal Value As SqlString)
            _Keterangan = Value
        End Set
    End Property

    ''' <summary>
    ''' The backing field is a plain Boolean. Assigning SqlBoolean.Null throws, because a null has
    ''' no Boolean value.
    ''' </summary>
    Public Property isApprove() As SqlBoolean
        Get
            Return _isApprove
        End Get
        Set(ByVal Value As SqlBoolean)
            _isApprove = Value
        End Set
    End Property

    ''' <summary>
    ''' noUrut and counter store into Decimal fields. Assigning SqlDecimal.Null throws on set.
    ''' </summary>
    Public Property noUrut() As SqlDecimal
        Get
            Return _noUrut
        End Get
        Set(ByVal Value As SqlDecimal)
            _noUrut = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading converts the Decimal back to SqlDecimal, so the getter cannot return Null. An unset
    ''' counter reads as 0.
    ''' </summary>
    Public Property counter() As SqlDecimal
        Get
            Return _counter
        End Get
        Set(ByVal Value As SqlDecimal)
            _counter = Value
        End Set
    End Property

    ''' <summary>
    ''' The backing field is a SqlString. Reading before any set converts a Null SqlString to
    ''' String, which throws SqlNullValueException. notlp and penjamin behave the same way.
    ''' </summary>
    Public Property calTglSep() As String
        Get
            Return _calTglSep
        End Get
        Set(ByVal Value As String)
            _calTglSep = Value
        End Set
    End Property

    Public Property notlp() As String
        Get
            Return _notlp
        End Get
        Set(ByVal Value As String)
            _notlp = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as Boolean. Set accepts text that VB converts to Boolean, such as True, False or a
    ''' number. Other text throws InvalidCastException.
    ''' </summary>
    Public Property isEksekutif() As String
        Get
            ' Get converts the stored Boolean to the text "True" or "False", not to the text that
            ' was set. For example, setting "1" reads back as "True".
            Return _isEksekutif
        End Get
        Set(ByVal Value As String)
            _isEksekutif = Value
        End Set
    End Property

    Public Property penjamin() As String
        Get
            Return _penjamin
        End Get
        Set(ByVal Value As String)
            _penjamin = Value
        End Set
    End Property

    Public Property usrprint() As SqlString
        Get
            Return _usrprint
        End Get
        Set(ByVal Value As SqlString)
            _usrprint = Value
        End Set
    End Property

    'RUJUKAN
    Public Property TipeRujukan() As SqlString
        Get
            Return _tipeRujukan
        End Get
        Set(ByVal Value As SqlString)
            _tipeRujukan = Value
        End Set
    End Property

    Public Property RujukKe() As SqlString
        Get
            Return _RujukKe
        End Get
        Set(ByVal Value As SqlString)
            _RujukKe = Value
        End Set
    End Property

    Public Property PoliKe() As SqlString
        Get
            Return _PoliKe
        End Get
        Set(ByVal Value As SqlString)
            _PoliKe = Value
        End Set
    End Property

    ''' <summary>
    ''' Once set, this value keeps overriding KdDiagnosa in later referral writes made with the same
    ''' object, because no method clears it.
    ''' </summary>
    Public Property DiagRujukan() As SqlString
        Get
            Return _DiagRujukan
        End Get
        Set(ByVal Value As SqlString)
            _DiagRujukan = Value
        End Set
    End Property

    ''' <summary>
    ''' Typed SqlString but stored in the Boolean field _isdeleted, so the value is converted on
    ''' every get and set.
    ''' </summary>
    Public Property isDeleted() As SqlString
        Get
            Return _isdeleted
        End Get
        Set(ByVal Value As SqlString)
            _isdeleted = Value
        End Set
    End Property


    'DATA KLL
    Public Property tglKLL() As SqlString
        Get
            Return _TglKLL
        End Get
        Set(ByVal Value As SqlString)
            _TglKLL = Value
        End Set
    End Property

    Public Property ketKLL() As SqlString
        Get
            Return _KetKLL
        End Get
        Set(ByVal Value As SqlString)
            _KetKLL = Value
        End Set
    End Property

    Public Property isKatarak() As Boolean
        Get
            Return _isKatarak
        End Get
        Set(ByVal Value As Boolean)
            _isKatarak = Value
        End Set
    End Property

    Public Property Propinsi() As SqlString
        Get
            Return _Propinsi
        End Get
        Set(ByVal Value As SqlString)
            _Propinsi = Value
        End Set
    End Property

    Public Property Kabupaten() As SqlString
        Get
            Return _kabupaten
        End Get
        Set(ByVal Value As SqlString)
            _kabupaten = Value
        End Set
    End Property

    Public Property Kecamatan() As SqlString
        Get
            Return _Kecamatan
        End Get
        Set(ByVal Value As SqlString)
            _Kecamatan = Value
        End Set
    End Property

    ''' <summary>
    ''' NewSKDPNumber does not store its result here. A caller has to assign the number to SKDP for
    ''' Insert to send it.
    ''' </summary>
    Public Property SKDP() As SqlString
        Get
            Return _SKDP
        End Get
        Set(ByVal Value As SqlString)
            _SKDP = Value
        End Set
    End Property

    Public Property isSuplesi() As Boolean
        Get
            Return _isSuplesi
        End Get
        Set(ByVal Value As Boolean)
            _isSuplesi = Value
        End Set
    End Property

    Public Property NoSuplesi() As SqlString
        Get
            Return _noSuplesi
        End Get
        Set(ByVal Value As SqlString)
            _noSuplesi = Value
        End Set
    End Property

    Public Property isPRB() As Boolean
        Get
            Return _isPRB
        End Get
        Set(ByVal Value As Boolean)
            _isPRB = Value
        End Set
    End Property

    'BPJS2017
    Public Property kdDPJP() As SqlString
        Get
            Return _kdDPJP
        End Get
        Set(ByVal Value As SqlString)
            _kdDPJP = Value
        End Set
    End Property

    Public Property nmDPJP() As SqlString
        Get
            Return _nmDPJP
        End Get
        Set(ByVal Value As SqlString)
            _nmDPJP = Value
        End Set
    End Property

    Public Property noKunjungan() As SqlString
        Get
            Return _noKunjungan
        End Get
        Set(ByVal Value As SqlString)
            _noKunjungan = Value
        End Set
    End Property

    Public Property dinsos As SqlString
        Get
            Return _dinsos
        End Get
        Set(value As SqlString)
            _dinsos = value
        End Set
    End Property
#End Region
End Class
