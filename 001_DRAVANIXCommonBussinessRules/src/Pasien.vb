' Keeps one patient record as SqlTypes fields and pushes parts of it to SQL Server stored
' procedures over the inherited _mainConnection. A caller sets the properties first and then calls
' one of the write methods. Each method builds a new SqlCommand from the values held at that
' moment, opens the shared connection, runs the procedure, and then closes the connection and
' disposes the command in Finally. Errors go to ExceptionManager.Publish and are not rethrown, so
' the caller sees a failure only through the return value. The read methods fill a DataTable or,
' for the record number, work out the next eight-digit value from the one the database returns.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlTypes
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.ApplicationBlocks.ExceptionManagement
Imports DRAVANIX.Medinfras.Common.DataAccessLayer

''' <summary>
''' Derives from BRInteractionBase, which supplies _mainConnection and the overridable Update and
''' Delete. Every method opens and closes that single connection itself, so calls on one instance
''' must not overlap. SqlConnection.Open throws when the connection is already open, and that error
''' would be published as a failed call.
''' </summary>
Public Class Pasien
    Inherits BRInteractionBase
#Region " Public Methods "
    ''' <summary>
    ''' Sends the whole record to sprj_Pasien_Update, the same procedure Update calls, but reads the
    ''' private fields directly rather than the properties. It also declares some parameters with
    ''' different types and sizes from Update. Returns True once ExecuteNonQuery completes. After a
    ''' published exception the Boolean result keeps its default of False.
    ''' </summary>
    Public Function InsertUpdate() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            ' The schema-qualified, bracketed name is passed as it stands. With
            ' CommandType.StoredProcedure, SqlClient runs it as a procedure call, so every
            ' parameter name below must match one the procedure declares.
            .CommandText = "dbo.[sprj_Pasien_Update]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            ' The constructor arguments are, in order: name, type, size, direction, nullable flag,
            ' precision, scale, source column, row version and value. In a direct ExecuteNonQuery
            ' only the name, type, size and value matter; the source column and DataRowVersion are
            ' read only when a DataAdapter maps rows. A field that was never assigned still holds
            ' its SqlTypes null and reaches the procedure as NULL.
            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@title", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strTitle))
            ' @nama and @marga are NVarChar with size 120 here. Update, UpdateRegFromReg and
            ' UpdateRegFromReg2 send the same names as Char 25, and SqlClient cuts a string to the
            ' declared size. A name of, say, 40 characters therefore arrives complete from this
            ' method but only its first 25 characters arrive from the others.
            .Parameters.Add(New SqlClient.SqlParameter("@nama", SqlDbType.NVarChar, 120, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNama))
            .Parameters.Add(New SqlClient.SqlParameter("@marga", SqlDbType.NVarChar, 120, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strMarga))
            .Parameters.Add(New SqlClient.SqlParameter("@kdseks", SqlDbType.Char, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodeSeks))
            .Parameters.Add(New SqlClient.SqlParameter("@tmplahir", SqlDbType.Char, 20, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strTempatLahir))
            ' The birth date goes out as DateTime from the SqlDateTime field. This method does not
            ' check it against the age fields below; each is sent exactly as it was set.
            .Parameters.Add(New SqlClient.SqlParameter("@tgllahir", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _dtTglLahir))
            ' The age is split into years, months and days and sent as three Int parameters. The
            ' precision byte of 10 and the size of 4 do not change how an Int is sent, because Int
            ' is a fixed-length type.
            .Parameters.Add(New SqlClient.SqlParameter("@umurtahun", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurTahun))
            .Parameters.Add(New SqlClient.SqlParameter("@umurbulan", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurBulan))
            .Parameters.Add(New SqlClient.SqlParameter("@umurhari", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurHari))
            .Parameters.Add(New SqlClient.SqlParameter("@jalan", SqlDbType.Char, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strJalan))
            .Parameters.Add(New SqlClient.SqlParameter("@gang", SqlDbType.Char, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strGang))
            ' @rt and @rw are declared with 30 characters here, while Update declares them with 5.
            ' A value such as a 7-character RT is sent whole by InsertUpdate but cut to its first
            ' 5 characters by Update.
            .Parameters.Add(New SqlClient.SqlParameter("@rt", SqlDbType.Char, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strRT))
            .Parameters.Add(New SqlClient.SqlParameter("@rw", SqlDbType.Char, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strRW))
            .Parameters.Add(New SqlClient.SqlParameter("@notelepon", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoTelp))
            ' @nohp allows 30 characters here but 15 in Update, so the longer mobile numbers are
            ' sent in full only by this method.
            .Parameters.Add(New SqlClient.SqlParameter("@nohp", SqlDbType.Char, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoHP))
            .Parameters.Add(New SqlClient.SqlParameter("@kota", SqlDbType.Char, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKota))
            .Parameters.Add(New SqlClient.SqlParameter("@kdpos", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodePos))
            .Parameters.Add(New SqlClient.SqlParameter("@kdpropinsi", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodeProp))
            .Parameters.Add(New SqlClient.SqlParameter("@kdagama", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodeAgama))
            .Parameters.Add(New SqlClient.SqlParameter("@kdstkawin", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodeStsKawin))
            .Parameters.Add(New SqlClient.SqlParameter("@kdpendidikan", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodePendidikan))
            .Parameters.Add(New SqlClient.SqlParameter("@kdpekerjaan", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodePekerjaan))
            .Parameters.Add(New SqlClient.SqlParameter("@kdwarganegara", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodeWargaNegara))
            .Parameters.Add(New SqlClient.SqlParameter("@alergi", SqlDbType.Char, 120, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strAlergi))
            .Parameters.Add(New SqlClient.SqlParameter("@catatan", SqlDbType.Char, 120, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strCatatan))
            .Parameters.Add(New SqlClient.SqlParameter("@noktpsim", SqlDbType.Char, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoKTPSIM))
            .Parameters.Add(New SqlClient.SqlParameter("@nopasport", SqlDbType.Char, 30, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoPasport))
            ' The expiry date is sent from _dtTglExpired; left unset, it goes out as NULL like any
            ' other unassigned field.
            .Parameters.Add(New SqlClient.SqlParameter("@tglexpired", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _dtTglExpired))
            ' The Bit parameters take SqlBoolean fields, so Aktif, Blacklist, Member, Pasien and
            ' StatFileRj each go out as 1, 0 or NULL depending on what the field holds.
            .Parameters.Add(New SqlClient.SqlParameter("@aktif", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnAktif))
            .Parameters.Add(New SqlClient.SqlParameter("@nomember", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoMember))
            .Parameters.Add(New SqlClient.SqlParameter("@blacklist", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnBlacklist))
            ' @updater carries the user code from usrupdate, and its declared size limits it to 10
            ' characters. Only InsertUpdate and Update send it.
            .Parameters.Add(New SqlClient.SqlParameter("@updater", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strusrupdate))
            .Parameters.Add(New SqlClient.SqlParameter("@member", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnMember))
            .Parameters.Add(New SqlClient.SqlParameter("@namakantor", SqlDbType.Char, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNamaKantor))
            .Parameters.Add(New SqlClient.SqlParameter("@kantoralamat1", SqlDbType.Char, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKantorAlamat1))
            .Parameters.Add(New SqlClient.SqlParameter("@kantoralamat2", SqlDbType.Char, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKantorAlamat2))
            .Parameters.Add(New SqlClient.SqlParameter("@kantorkota", SqlDbType.Char, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKantorKota))
            .Parameters.Add(New SqlClient.SqlParameter("@kantornotelp", SqlDbType.Char, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKantorNoTelepon))
            .Parameters.Add(New SqlClient.SqlParameter("@bloodtype", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strBlood))
            ' @email is limited to 25 characters here and in Update, so a longer address is cut to
            ' that length by both methods.
            .Parameters.Add(New SqlClient.SqlParameter("@email", SqlDbType.Char, 25, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strEmail))
            .Parameters.Add(New SqlClient.SqlParameter("@pasien", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnPasien))
            .Parameters.Add(New SqlClient.SqlParameter("@statfilerj", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnStatFileRj))
            .Parameters.Add(New SqlClient.SqlParameter("@kdinstansi", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdInstansi))
            .Parameters.Add(New SqlClient.SqlParameter("@kdrakstatusrj", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strRakStatusRj))
            .Parameters.Add(New SqlClient.SqlParameter("@kdsuku", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodeSuku))
            ' The visit counter is sent with the rest of the record, so this call also writes
            ' KunjunganRjKe. If that field was never set, it is sent as NULL.
            .Parameters.Add(New SqlClient.SqlParameter("@kunjunganrjke", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(10, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intKunjunganRjKe))
            .Parameters.Add(New SqlClient.SqlParameter("@namaayah", SqlDbType.Char, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strnamaAyah))
            .Parameters.Add(New SqlClient.SqlParameter("@namaibu", SqlDbType.Char, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strnamaIbu))
            ' @nofoto is Char 50 here, while Update sends the same value as NVarChar 50. Both
            ' allow 50 characters.
            .Parameters.Add(New SqlClient.SqlParameter("@nofoto", SqlDbType.Char, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strnofoto))
        End With

        ' The connection is opened only after all the parameters are built, so it stays open just
        ' for the execute and is closed in Finally.
        Try
            ' Open throws if the shared connection is already open, for example while another
            ' method on this instance is still running. That error is published like any other,
            ' and the method reports failure.
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            ' Assigning to the function name sets the return value without leaving the method. The
            ' rows-affected count from ExecuteNonQuery is ignored, so a procedure that matched no
            ' row still produces True.
            InsertUpdate = True
        Catch ex As Exception
            ' Publish records the exception and execution falls through to Finally. InsertUpdate
            ' keeps its default of False, which is the caller's only sign of the failure.
            ExceptionManager.Publish(ex)
        Finally
            ' Close runs on both the success and the failure path, so the connection is released
            ' either way. Dispose frees the command and its parameter list, which is rebuilt on
            ' every call.
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes only the blacklist flag of the record named by NoRM. The function has no As clause,
    ''' so it returns Object: True after a successful execute and Nothing after a published error.
    ''' </summary>
    Public Function UpdateBlackList()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            ' Unlike InsertUpdate, this procedure receives only the key and the flag. The other
            ' columns of the record are left to whatever the procedure itself does.
            .CommandText = "dbo.[sprj_Pasien_Update_BlackList]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@blacklist", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnBlacklist))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateBlackList = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sends twelve fields to sprj_Pasien_Update_fromReg: the key, the name parts, sex code, birth
    ''' date, active, blacklist and patient flags, institution code, phone number, office name and
    ''' age in years. It yields True on success and Nothing after a published error.
    ''' </summary>
    Public Function UpdateRegFromReg()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[sprj_Pasien_Update_fromReg]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            ' @nama and @marga are Char 25 here, so SqlClient sends only the first 25 characters
            ' of a longer name. InsertUpdate allows 120.
            .Parameters.Add(New SqlClient.SqlParameter("@nama", SqlDbType.Char, 25, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNama))
            .Parameters.Add(New SqlClient.SqlParameter("@marga", SqlDbType.Char, 25, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strMarga))
            .Parameters.Add(New SqlClient.SqlParameter("@kdseks", SqlDbType.Char, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodeSeks))
            .Parameters.Add(New SqlClient.SqlParameter("@tgllahir", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _dtTglLahir))
            .Parameters.Add(New SqlClient.SqlParameter("@aktif", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnAktif))
            .Parameters.Add(New SqlClient.SqlParameter("@blacklist", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnBlacklist))
            .Parameters.Add(New SqlClient.SqlParameter("@pasien", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnPasien))
            .Parameters.Add(New SqlClient.SqlParameter("@kdinstansi", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdInstansi))
            .Parameters.Add(New SqlClient.SqlParameter("@notelepon", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoTelp))
            .Parameters.Add(New SqlClient.SqlParameter("@namakantor", SqlDbType.Char, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNamaKantor))
            ' Only the years part of the age is sent. The months and days fields are not part of
            ' this procedure call.
            .Parameters.Add(New SqlClient.SqlParameter("@umurtahun", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurTahun))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateRegFromReg = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sends ten fields to sprj_Pasien_Update_fromReg2. Compared with UpdateRegFromReg, it leaves
    ''' out the blacklist flag, institution code and office name and adds the member number.
    ''' </summary>
    Public Function UpdateRegFromReg2()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[sprj_Pasien_Update_fromReg2]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@nama", SqlDbType.Char, 25, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNama))
            .Parameters.Add(New SqlClient.SqlParameter("@marga", SqlDbType.Char, 25, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strMarga))
            .Parameters.Add(New SqlClient.SqlParameter("@kdseks", SqlDbType.Char, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKodeSeks))
            .Parameters.Add(New SqlClient.SqlParameter("@tgllahir", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _dtTglLahir))
            .Parameters.Add(New SqlClient.SqlParameter("@aktif", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnAktif))
            .Parameters.Add(New SqlClient.SqlParameter("@pasien", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnPasien))
            .Parameters.Add(New SqlClient.SqlParameter("@notelepon", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoTelp))
            .Parameters.Add(New SqlClient.SqlParameter("@umurtahun", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurTahun))
            ' @nomember is the only field this variant sends that UpdateRegFromReg does not. Set
            ' NoMember before calling, or it goes out as NULL.
            .Parameters.Add(New SqlClient.SqlParameter("@nomember", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoMember))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateRegFromReg2 = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Changes only the institution code of the record keyed by NoRM. It returns True on success
    ''' and Nothing after a published error.
    ''' </summary>
    Public Function UpdateKdInstansi()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[sprj_Pasien_Update_KdInstansi]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@kdinstansi", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdInstansi))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateKdInstansi = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes the institution code together with the three age parts in one procedure call. The
    ''' caller must set KdInstansi, UmurTahun, UmurBulan and UmurHari first; any of them left unset
    ''' is sent as NULL.
    ''' </summary>
    Public Function UpdateKdInstansidanUmur()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[sprj_Pasien_Update_KdInstansidanUmur]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            ' The key and the four values are read from the private fields at the moment the
            ' command is built, so later property changes do not affect this call.
            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@kdinstansi", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdInstansi))
            .Parameters.Add(New SqlClient.SqlParameter("@umurtahun", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurTahun))
            .Parameters.Add(New SqlClient.SqlParameter("@umurbulan", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurBulan))
            .Parameters.Add(New SqlClient.SqlParameter("@umurhari", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurHari))

        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateKdInstansidanUmur = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Records an outpatient visit. Unlike most methods here, it reads the public properties
    ''' instead of the fields and is declared As Boolean, so a published error yields False rather
    ''' than Nothing.
    ''' </summary>
    Public Function UpdateKunjunganRJ(Optional ByVal kunjungan As Boolean = False) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            ' The flag only chooses the procedure name. For example, UpdateKunjunganRJ(True) runs
            ' sprj_Pasien_Update_KunjunganRJ_Tgl, the same procedure as UpdateKunjunganRJ_Tgl,
            ' while UpdateKunjunganRJ() runs sprj_Pasien_Update_KunjunganRJ. Both paths send the
            ' same three parameters, including the date.
            If kunjungan Then
                .CommandText = "sprj_Pasien_Update_KunjunganRJ_Tgl"
            Else
                .CommandText = "sprj_Pasien_Update_KunjunganRJ"
            End If
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection
            ' The literals 0 and 0 for precision and scale and Nothing for the source column are
            ' widened by Visual Basic to the constructor's Byte and String arguments. They have no
            ' effect on a direct execute.
            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, Nothing, DataRowVersion.Proposed, NoRM))
            ' The size of 5 on this Int parameter is ignored because Int has a fixed length. The
            ' full 32-bit counter is sent.
            .Parameters.Add(New SqlClient.SqlParameter("@kunjunganrjke", SqlDbType.Int, 5, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KunjunganRjKe))
            ' This parameter uses DataRowVersion.Current where the others use Proposed. A direct
            ' ExecuteNonQuery does not consult the row version, so the value sent is
            ' TglAkhirKunjunganRj either way.
            .Parameters.Add(New SqlClient.SqlParameter("@tglakhirkunjunganrj", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Current, TglAkhirKunjunganRj))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            ' Return True leaves the Try at once. Finally still runs, closing the connection and
            ' disposing the command before control reaches the caller.
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs the same procedure as UpdateKunjunganRJ(True) but builds it from the private fields,
    ''' declares the Int with size 4 and uses the dbo-qualified name. It returns True on success and
    ''' Nothing after a published error.
    ''' </summary>
    Public Function UpdateKunjunganRJ_Tgl()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[sprj_Pasien_Update_KunjunganRJ_Tgl]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@kunjunganrjke", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intKunjunganRjKe))
            .Parameters.Add(New SqlClient.SqlParameter("@tglakhirkunjunganrj", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _dtTglAkhirKunjunganRj))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateKunjunganRJ_Tgl = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sets the member number and the member flag together for the record keyed by NoRM. Both
    ''' values must be set first, because a field left unset goes out as NULL.
    ''' </summary>
    Public Function UpdateMember()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[sprj_Pasien_Update_Member]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@nomember", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoMember))
            .Parameters.Add(New SqlClient.SqlParameter("@member", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnMember))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateMember = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Stores the outpatient rack status code from RakStatusRj, keyed by NoRM.
    ''' </summary>
    Public Function UpdateRakStatus()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[sprj_Pasien_Update_RakStatus]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@kdrakstatusrj", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strRakStatusRj))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateRakStatus = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes the outpatient file status bit from StatFileRj. The inpatient counterpart is
    ''' UpdateStatFileRI.
    ''' </summary>
    Public Function UpdateStatFileRJ()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[sprj_Pasien_Update_StatFile]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@statfilerj", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnStatFileRj))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateStatFileRJ = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes the three age parts without touching the institution code. UpdateKdInstansidanUmur
    ''' does both in a single call.
    ''' </summary>
    Public Function UpdateUmur()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[sprj_Pasien_Update_Umur]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@umurtahun", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurTahun))
            .Parameters.Add(New SqlClient.SqlParameter("@umurbulan", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurBulan))
            .Parameters.Add(New SqlClient.SqlParameter("@umurhari", SqlDbType.Int, 4, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _intUmurHari))

        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateUmur = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes only the photo number from NoFoto, sent as Char 50, for the record keyed by NoRM.
    ''' </summary>
    Public Function UpdateForNoFoto()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[sprj_Pasien_UpdateforNoFoto]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@nofoto", SqlDbType.Char, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strnofoto))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateForNoFoto = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    Public Overrides Function Update() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            ' The unqualified name is resolved through the default schema of the connection's
            ' login, while InsertUpdate names dbo explicitly.
            .CommandText = "sprj_Pasien_Update"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection
            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, Nothing, DataRowVersion.Proposed, NoRM))
            ' The nullable flag only describes the parameter. A null SqlString is sent as NULL
            ' whether the flag is True or False, so leaving Title unset here still produces NULL.
            .Parameters.Add(New SqlClient.SqlParameter("@title", SqlDbType.Char, 15, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, Title))
            .Parameters.Add(New SqlClient.SqlParameter("@nama", SqlDbType.Char, 25, ParameterDirection.Input, False, 0, 0, Nothing, DataRowVersion.Proposed, Nama))
            .Parameters.Add(New SqlClient.SqlParameter("@marga", SqlDbType.Char, 25, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, Marga))
            .Parameters.Add(New SqlClient.SqlParameter("@kdseks", SqlDbType.Char, 1, ParameterDirection.Input, False, 0, 0, Nothing, DataRowVersion.Proposed, KodeSeks))
            .Parameters.Add(New SqlClient.SqlParameter("@tmplahir", SqlDbType.Char, 20, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, TempatLahir))
            .Parameters.Add(New SqlClient.SqlParameter("@tgllahir", SqlDbType.DateTime, 8, ParameterDirection.Input, False, 0, 0, Nothing, DataRowVersion.Proposed, TglLahir))
            ' The size of 2 on these Int parameters has no effect because Int is a fixed-length
            ' type. Ages are sent as full 32-bit values.
            .Parameters.Add(New SqlClient.SqlParameter("@umurtahun", SqlDbType.Int, 2, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, UmurTahun))
            .Parameters.Add(New SqlClient.SqlParameter("@umurbulan", SqlDbType.Int, 2, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, UmurBulan))
            .Parameters.Add(New SqlClient.SqlParameter("@umurhari", SqlDbType.Int, 2, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, UmurHari))
            .Parameters.Add(New SqlClient.SqlParameter("@jalan", SqlDbType.Char, 30, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, Jalan))
            .Parameters.Add(New SqlClient.SqlParameter("@gang", SqlDbType.Char, 30, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, Gang))
            ' @rt and @rw allow only 5 characters here. A longer value set through RT or RW is cut
            ' to its first 5 characters before it reaches the procedure.
            .Parameters.Add(New SqlClient.SqlParameter("@rt", SqlDbType.Char, 5, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, RT))
            .Parameters.Add(New SqlClient.SqlParameter("@rw", SqlDbType.Char, 5, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, RW))
            .Parameters.Add(New SqlClient.SqlParameter("@notelepon", SqlDbType.Char, 15, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, NoTelepon))
            .Parameters.Add(New SqlClient.SqlParameter("@nohp", SqlDbType.Char, 15, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, NoHP))
            .Parameters.Add(New SqlClient.SqlParameter("@kota", SqlDbType.Char, 30, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, Kota))
            .Parameters.Add(New SqlClient.SqlParameter("@kdpos", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KodePos))
            .Parameters.Add(New SqlClient.SqlParameter("@kdpropinsi", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KodePropinsi))
            .Parameters.Add(New SqlClient.SqlParameter("@kdagama", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KodeAgama))
            .Parameters.Add(New SqlClient.SqlParameter("@kdstkawin", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KodeStsKawin))
            .Parameters.Add(New SqlClient.SqlParameter("@kdpendidikan", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KodePendidikan))
            .Parameters.Add(New SqlClient.SqlParameter("@kdpekerjaan", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KodePekerjaan))
            .Parameters.Add(New SqlClient.SqlParameter("@kdwarganegara", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KodeWargaNegara))
            .Parameters.Add(New SqlClient.SqlParameter("@alergi", SqlDbType.Char, 120, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, Alergi))
            .Parameters.Add(New SqlClient.SqlParameter("@catatan", SqlDbType.Char, 120, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, Catatan))
            .Parameters.Add(New SqlClient.SqlParameter("@noktpsim", SqlDbType.Char, 30, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, NoKTPSIM))
            .Parameters.Add(New SqlClient.SqlParameter("@nopasport", SqlDbType.Char, 30, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, NoPasport))
            .Parameters.Add(New SqlClient.SqlParameter("@tglexpired", SqlDbType.DateTime, 8, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, TglExpired))
            .Parameters.Add(New SqlClient.SqlParameter("@aktif", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, Nothing, DataRowVersion.Proposed, Aktif))
            .Parameters.Add(New SqlClient.SqlParameter("@nomember", SqlDbType.Char, 15, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, NoMember))
            .Parameters.Add(New SqlClient.SqlParameter("@blacklist", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, Blacklist))
            ' The updater code is read from the usrupdate property, so whoever saves the record
            ' must set it; otherwise the procedure receives NULL.
            .Parameters.Add(New SqlClient.SqlParameter("@updater", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, usrupdate))
            .Parameters.Add(New SqlClient.SqlParameter("@member", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, Member))
            .Parameters.Add(New SqlClient.SqlParameter("@namakantor", SqlDbType.Char, 50, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, NamaKantor))
            .Parameters.Add(New SqlClient.SqlParameter("@kantoralamat1", SqlDbType.Char, 50, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KantorAlamat1))
            .Parameters.Add(New SqlClient.SqlParameter("@kantoralamat2", SqlDbType.Char, 50, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KantorAlamat2))
            .Parameters.Add(New SqlClient.SqlParameter("@kantorkota", SqlDbType.Char, 50, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KantorKota))
            .Parameters.Add(New SqlClient.SqlParameter("@KantorNotelp", SqlDbType.Char, 50, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KantorNoTelepon))
            .Parameters.Add(New SqlClient.SqlParameter("@bloodtype", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, BloodType))
            .Parameters.Add(New SqlClient.SqlParameter("@email", SqlDbType.Char, 25, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, Email))
            .Parameters.Add(New SqlClient.SqlParameter("@pasien", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, Nothing, DataRowVersion.Proposed, Pasien))
            .Parameters.Add(New SqlClient.SqlParameter("@statfilerj", SqlDbType.Bit, 1, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, StatFileRj))
            .Parameters.Add(New SqlClient.SqlParameter("@kdinstansi", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KdInstansi))
            .Parameters.Add(New SqlClient.SqlParameter("@kdrakstatusrj", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, RakStatusRj))
            .Parameters.Add(New SqlClient.SqlParameter("@kdsuku", SqlDbType.Char, 10, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KodeSuku))
            .Parameters.Add(New SqlClient.SqlParameter("@kunjunganrjke", SqlDbType.Int, 5, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, KunjunganRjKe))
            .Parameters.Add(New SqlClient.SqlParameter("@namaayah", SqlDbType.Char, 50, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, NamaAyah))
            .Parameters.Add(New SqlClient.SqlParameter("@namaibu", SqlDbType.Char, 50, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, NamaIbu))
            ' @nofoto is NVarChar here but Char in InsertUpdate. The same 50-character value
            ' therefore arrives with different types depending on which method saved the record.
            .Parameters.Add(New SqlClient.SqlParameter("@nofoto", SqlDbType.NVarChar, 50, ParameterDirection.Input, True, 0, 0, Nothing, DataRowVersion.Proposed, NoFoto))
        End With

        Try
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

    ''' <summary>
    ''' Override of the base Delete. It calls sprj_Pasien_Delete with NoRM as the only argument.
    ''' True means the procedure ran without error, not that a row was there to delete.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "sprj_Pasien_Delete"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection
            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, Nothing, DataRowVersion.Proposed, NoRM))
        End With

        Try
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

    ''' <summary>
    ''' Suggests the next medical record number. It reads one value from sprj_Pasien_SelectMaxNorm,
    ''' takes its first eight characters as a number, adds one and pads the result back to eight
    ''' digits.
    ''' </summary>
    Public Function SelectRekamMedisNo() As String
        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim result As String

        Try
            With cmd
                ' Only column norm of the first row is read, so the procedure must return the
                ' number to build on as its first row.
                .CommandText = "sprj_Pasien_SelectMaxNorm"
                .CommandType = CommandType.StoredProcedure
                .Connection = _mainConnection
                ' The connection is opened inside the Try, so a failure to connect is published
                ' like any other error rather than thrown to the caller.
                _mainConnection.Open()

                reader = .ExecuteReader()

                ' Only the first row is read. Any further rows the procedure returns are ignored
                ' when the reader is closed.
                If reader.Read() Then
                    result = ProcessNull.GetString(reader("norm"))
                End If
                ' The reader is closed before Finally closes the connection. The closing steps run
                ' in that order on the success path.
                reader.Close()
            End With
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
        End Try

        reader = Nothing

        ' An empty result or the value 99999999 restarts numbering at 00000001. For example, after
        ' 99999999 the next number offered is 00000001 again. The Trim covers the padding of a
        ' Char column.
        If result.Length = 0 Or result.Trim = "99999999" Then
            Return "00000001"    '8digit
        Else
            ' Example: a stored norm of "00001234" followed by padding gives Substring(0, 8) =
            ' "00001234". CDbl turns that into 1234, adding one gives 1235, and the format
            ' "0000000#" pads it back to "00001235". The value needs at least eight characters,
            ' and this code runs outside the Try, so a parse error reaches the caller unpublished.
            result = Format((CDbl(result.Substring(0, 8)) + 1), "0000000#")
            Return result
        End If
    End Function

    ''' <summary>
    ''' Returns the rows that sprs_Pasien_SelectSudahProsesPembayaran produces for NoRM, in a table
    ''' named pasien. After a published error the function ends without a Return and yields Nothing,
    ''' so callers must test for Nothing before reading rows.
    ''' </summary>
    Public Function SelectOne_SudahProsesPembayaran() As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim adapter As SqlClient.SqlDataAdapter

        With cmd
            .CommandText = "sprs_Pasien_SelectSudahProsesPembayaran"
            .CommandType = CommandType.StoredProcedure

            Dim result As New DataTable("pasien")
            ' The adapter is built around the command before Connection is set. It keeps a
            ' reference to the same command object, so the connection and the @norm parameter
            ' added afterwards are still used by Fill.
            adapter = New SqlClient.SqlDataAdapter(cmd)
            .Connection = _mainConnection

            Try
                ' The parameter is added inside the Try, so an error while building it is
                ' published too and the method returns Nothing.
                .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, NoRM))
                _mainConnection.Open()
                ' Fill runs the procedure and adds its rows to result. When nothing matches, the
                ' table is returned empty rather than Nothing, so an empty table and an error can
                ' be told apart.
                adapter.Fill(result)
                Return result
            Catch ex As Exception
                ExceptionManager.Publish(ex)
            Finally
                ' The Finally runs after Return has taken the table, so the caller gets a filled
                ' table while the connection, command and adapter are released.
                _mainConnection.Close()
                cmd.Dispose()
                adapter.Dispose()
            End Try
        End With
    End Function


    ''' <summary>
    ''' Same shape as SelectOne_SudahProsesPembayaran but calls sprs_Pasien_SelectSudahLunasPiutang.
    ''' It returns the filled pasien table, or Nothing after a published error.
    ''' </summary>
    Public Function SelectOne_SudahLunasPiutang() As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim adapter As SqlClient.SqlDataAdapter

        With cmd
            .CommandText = "sprs_Pasien_SelectSudahLunasPiutang"
            .CommandType = CommandType.StoredProcedure

            Dim result As New DataTable("pasien")
            adapter = New SqlClient.SqlDataAdapter(cmd)
            .Connection = _mainConnection

            Try
                .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, NoRM))
                _mainConnection.Open()
                adapter.Fill(result)
                Return result
            Catch ex As Exception
                ExceptionManager.Publish(ex)
            Finally
                _mainConnection.Close()
                cmd.Dispose()
                adapter.Dispose()
            End Try
        End With
    End Function


    ''' <summary>
    ''' Runs sprm_Get_DynamicPasien with a record number and a field code that the caller passes in,
    ''' so it does not depend on NoRM being set. It has no access modifier, which for a Function in
    ''' a class means Public.
    ''' </summary>
    Function Get_DynamicRJREG_MedicalRecord(ByVal norm As String, ByVal kdfield As String) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim adapter As SqlClient.SqlDataAdapter

        With cmd
            .CommandText = "sprm_Get_DynamicPasien"
            .CommandType = CommandType.StoredProcedure

            Dim result As New DataTable("Pasien")
            adapter = New SqlClient.SqlDataAdapter(cmd)
            .Connection = _mainConnection

            Try
                ' This SqlParameter overload infers the database type from the value. A String
                ' argument becomes an NVarChar parameter sized to the text passed.
                .Parameters.Add(New SqlClient.SqlParameter("@norm", norm))
                .Parameters.Add(New SqlClient.SqlParameter("@kdfield", kdfield))
                _mainConnection.Open()
                adapter.Fill(result)
                Return result
            Catch ex As Exception
                ExceptionManager.Publish(ex)
            Finally
                _mainConnection.Close()
                cmd.Dispose()
                ' Both the command and the adapter are disposed on every path. A published error
                ' leaves the function returning Nothing.
                adapter.Dispose()
            End Try
        End With
    End Function

    Public Function UpdateRakStatusRI()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[spri_Pasien_Update_RakStatus]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@kdrakstatusri", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _statfile_ri))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateRakStatusRI = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes the inpatient file status bit from StatFileRi for the record keyed by NoRM. It
    ''' returns True on success and Nothing after a published error.
    ''' </summary>
    Public Function UpdateStatFileRI()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "dbo.[spri_Pasien_Update_StatFile]"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@statfileri", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnStatFileRi))
        End With

        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdateStatFileRI = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    Public Function UpdatePhoto()
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandText = "Sprs_photo_pasien_update"
            .CommandType = CommandType.StoredProcedure
            .Connection = _mainConnection

            .Parameters.Add(New SqlClient.SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoRM))
            .Parameters.Add(New SqlClient.SqlParameter("@Photo", _NmPhoto))
        End With
        Try
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            UpdatePhoto = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Looks for an existing record with the same name, family name and birth date, taken from
    ''' Nama, Marga and strtgllahir. Any returned row counts as a match. A published error also
    ''' returns False, so to the caller an error looks the same as no match.
    ''' </summary>
    Public Function IsNameExist() As Boolean
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "sprs_IsNameExist"
            .Connection = _mainConnection
            ' Parameters.Add with a name and a value infers each type from the value. The birth
            ' date comes from the string property strtgllahir, not from TglLahir, so the caller
            ' must set it in a form the procedure accepts.
            .Parameters.Add("@NAMA", _strNama)
            .Parameters.Add("@MARGA ", _strMarga)
            .Parameters.Add("@TGLLAHIR", _strtgllahir)
        End With
        Try
            _mainConnection.Open()

            ' The adapter is created after Open. Because the connection is already open, Fill uses
            ' it as it is and leaves it open for Finally to close.
            Dim adapter As New SqlClient.SqlDataAdapter(cmd)
            Dim tbl As New DataTable("Pasien")
            adapter.Fill(tbl)

            ' Example: one matching row gives Count 1 and True; an empty table gives Count 0 and
            ' False.
            If tbl.Rows.Count < 1 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Variant that takes the name and birth date as arguments and leaves the family name out. Two
    ''' records with the same name and birth date but different family names therefore both count as
    ''' a match here.
    ''' </summary>
    Public Function IsNameExist2(ByVal nama As String, ByVal tgllahir As Date) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        With cmd
            .CommandType = CommandType.StoredProcedure
            .CommandText = "sprs_IsNameExist2"
            .Connection = _mainConnection
            .Parameters.Add("@NAMA", nama)
            ' tgllahir is a Date, so the inferred parameter type is DateTime instead of the string
            ' IsNameExist sends.
            .Parameters.Add("@TGLLAHIR", tgllahir)
        End With
        Try
            _mainConnection.Open()

            Dim adapter As New SqlClient.SqlDataAdapter(cmd)
            Dim tbl As New DataTable("Pasien")
            adapter.Fill(tbl)

            ' A published error and an empty result both end in False. The error returns False
            ' because the Boolean function keeps its default value.
            If tbl.Rows.Count < 1 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function
#End Region

#Region " Property "
    Public Property NoRM() As SqlString
        Get
            Return _strNoRM
        End Get
        Set(ByVal Value As SqlString)
            ' Throwing here means _strNoRM can be null only before its first assignment. All
            ' properties below follow the same rule except strtgllahir, each reporting its own
            ' parameter name in the ArgumentOutOfRangeException.
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("norm", "NoRM can't be NULL"))
            End If
            _strNoRM = Value
        End Set
    End Property

    Public Property Title() As SqlString
        Get
            Return _strTitle
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Title", "Title can't be NULL"))
            End If
            _strTitle = Value
        End Set
    End Property

    Public Property Nama() As SqlString
        Get
            Return _strNama
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Nama", "Nama can't be NULL"))
            End If
            _strNama = Value
        End Set
    End Property

    Public Property Marga() As SqlString
        Get
            Return _strMarga
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Marga", "Marga can't be null"))
            End If
            _strMarga = Value
        End Set
    End Property

    Public Property Email() As SqlString
        Get
            Return _strEmail
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Email", "Email can't be NULL"))
            End If
            _strEmail = Value
        End Set
    End Property

    Public Property KodeSeks() As SqlString
        Get
            Return _strKodeSeks
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KodeSeks", "KodeSeks can't be NULL"))
            End If
            _strKodeSeks = Value
        End Set
    End Property

    Public Property NamaSeks() As SqlString
        Get
            Return _strNamaSeks
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaSeks", "NamaSeks can't be NULL"))
            End If
            _strNamaSeks = Value
        End Set
    End Property

    Public Property BloodType() As SqlString
        Get
            Return _strBlood
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("BloodType", "Blood Type can't be NULL"))
            End If
            _strBlood = Value
        End Set
    End Property

    Public Property TempatLahir() As SqlString
        Get
            Return _strTempatLahir
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("TempatLahir", "Tempat Lahir can't be NULL"))
            End If
            _strTempatLahir = Value
        End Set
    End Property

    Public Property TglLahir() As SqlDateTime
        Get
            Return _dtTglLahir
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("TglLahir", "Tanggal Lahir can't be NULL"))
            End If
            _dtTglLahir = Value
        End Set
    End Property

    ''' <summary>
    ''' Years part of the age. It is sent by InsertUpdate, Update, UpdateRegFromReg,
    ''' UpdateRegFromReg2, UpdateKdInstansidanUmur and UpdateUmur.
    ''' </summary>
    Public Property UmurTahun() As SqlInt32
        Get
            Return _intUmurTahun
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("UmurTahun", "Umur Tahun can't be NULL"))
            End If
            _intUmurTahun = Value
        End Set
    End Property

    ''' <summary>
    ''' Months part of the age, sent only alongside UmurTahun and UmurHari by InsertUpdate, Update,
    ''' UpdateKdInstansidanUmur and UpdateUmur.
    ''' </summary>
    Public Property UmurBulan() As SqlInt32
        Get
            Return _intUmurBulan
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("UmurBulan", "Umur Bulan can't be NULL"))
            End If
            _intUmurBulan = Value
        End Set
    End Property

    Public Property UmurHari() As SqlInt32
        Get
            Return _intUmurHari
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("UmurHari", "Umur Hari can't be NULL"))
            End If
            _intUmurHari = Value
        End Set
    End Property

    Public Property KodePendidikan() As SqlString
        Get
            Return _strKodePendidikan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KodePendidikan", "Kode Pendidikan can't be NULL"))
            End If
            _strKodePendidikan = Value
        End Set
    End Property

    Public Property NamaPendidikan() As SqlString
        Get
            Return _strNamaPendidikan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaPendidikan", "Nama Pendidikan can't be NULL"))
            End If
            _strNamaPendidikan = Value
        End Set
    End Property

    Public Property KodeStsKawin() As SqlString
        Get
            Return _strKodeStsKawin
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KodeStsKawin", "Kode Status Kawin can't be NULL"))
            End If
            _strKodeStsKawin = Value
        End Set
    End Property

    Public Property NamaStsKawin() As SqlString
        Get
            Return _strNamaStsKawin
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaStatusKawin", "Nama Status Kawin can't be NULL"))
            End If
            _strNamaStsKawin = Value
        End Set
    End Property

    Public Property KodePekerjaan() As SqlString
        Get
            Return _strKodePekerjaan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KodePekerjaan", "Kode Pekerjaan can't be NULL"))
            End If
            _strKodePekerjaan = Value
        End Set
    End Property

    Public Property NamaPekerjaan() As SqlString
        Get
            Return _strNamaPekerjaan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaPekerjaan", "Nama Pekerjaan can't be NULL"))
            End If
            _strNamaPekerjaan = Value
        End Set
    End Property

    Public Property KodeWargaNegara() As SqlString
        Get
            Return _strKodeWargaNegara
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KodeWargaNegara", "Kode Warga Negara can't be NULL"))
            End If
            _strKodeWargaNegara = Value
        End Set
    End Property

    Public Property NamaWargaNegara() As SqlString
        Get
            Return _strNamaWargaNegara
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaWargaNegara", "Nama Warga Negara can't be NULL"))
            End If
            _strNamaWargaNegara = Value
        End Set
    End Property

    Public Property KodeSuku() As SqlString
        Get
            Return _strKodeSuku
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KodeSuku", "Kode Suku can't be NULL"))
            End If
            _strKodeSuku = Value
        End Set
    End Property

    Public Property NoKTPSIM() As SqlString
        Get
            Return _strNoKTPSIM
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NoKTP/SIM", "NoKTP/SIM can't be NULL"))
            End If
            _strNoKTPSIM = Value
        End Set
    End Property

    Public Property NoPasport() As SqlString
        Get
            Return _strNoPasport
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NoPasport", "No Pasport can't be NULL"))
            End If
            _strNoPasport = Value
        End Set
    End Property

    Public Property TglExpired() As SqlDateTime
        Get
            Return _dtTglExpired
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("TglExpired", "Tanggal Expired can't be NULL"))
            End If
            _dtTglExpired = Value
        End Set
    End Property

    Public Property KodeAgama() As SqlString
        Get
            Return _strKodeAgama
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KodeAgama", "Kode Agama can't be NULL"))
            End If
            _strKodeAgama = Value
        End Set
    End Property

    Public Property NamaAyah() As SqlString
        Get
            Return _strnamaAyah
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaAyah", "Nama Ayah can't be NULL"))
            End If
            _strnamaAyah = Value
        End Set
    End Property
    Public Property NamaIbu() As SqlString
        Get
            Return _strnamaIbu
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaIbu", "Nama Ibu can't be NULL"))
            End If
            _strnamaIbu = Value
        End Set
    End Property

    Public Property NoFoto() As SqlString
        Get
            Return _strnofoto
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NoFoto", "No Foto can't be NULL"))
            End If
            _strnofoto = Value
        End Set
    End Property

    Public Property Jalan() As SqlString
        Get
            Return _strJalan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Jalan", "Jalan can't be NULL"))
            End If
            _strJalan = Value
        End Set
    End Property

    Public Property Gang() As SqlString
        Get
            Return _strGang
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Gang", "Gang can't be NULL"))
            End If
            _strGang = Value
        End Set
    End Property

    ''' <summary>
    ''' RT and RW are sent with size 30 by InsertUpdate and size 5 by Update, so the saving method
    ''' decides how much of a long value is kept.
    ''' </summary>
    Public Property RT() As SqlString
        Get
            Return _strRT
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("RT", "RT can't be NULL"))
            End If
            _strRT = Value
        End Set
    End Property

    Public Property RW() As SqlString
        Get
            Return _strRW
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("RW", "RW can't be NULL"))
            End If
            _strRW = Value
        End Set
    End Property

    Public Property Kota() As SqlString
        Get
            Return _strKota
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Kota", "Kota can't be NULL"))
            End If
            _strKota = Value
        End Set
    End Property

    Public Property KodePos() As SqlString
        Get
            Return _strKodePos
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KodePos", "Kode Pos can't be NULL"))
            End If
            _strKodePos = Value
        End Set
    End Property

    Public Property NamaKodePos() As SqlString
        Get
            Return _strNamaKodePos
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaKodePos", "Nama Kode Pos can't be NULL"))
            End If
            _strNamaKodePos = Value
        End Set
    End Property

    Public Property KodePropinsi() As SqlString
        Get
            Return _strKodeProp
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KodePropinsi", "Kode Propinsi can't be NULL"))
            End If
            _strKodeProp = Value
        End Set
    End Property

    Public Property NamaPropinsi() As SqlString
        Get
            Return _strNamaPropinsi
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaPropinsi", "Nama Propinsi can't be NULL"))
            End If
            _strNamaPropinsi = Value
        End Set
    End Property
    Public Property NoTelepon() As SqlString
        Get
            Return _strNoTelp
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NoTelp", "No Telepon can't be NULL"))
            End If
            _strNoTelp = Value
        End Set
    End Property

    Public Property NoHP() As SqlString
        Get
            Return _strNoHP
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NoHP", "No HP can't be NULL"))
            End If
            _strNoHP = Value
        End Set
    End Property

    ''' <summary>
    ''' Institution code, sent by InsertUpdate, Update, UpdateRegFromReg, UpdateKdInstansi and
    ''' UpdateKdInstansidanUmur.
    ''' </summary>
    Public Property KdInstansi() As SqlString
        Get
            Return _strKdInstansi
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KodeInstansi", "Kode Instansi can't be NULL"))
            End If
            _strKdInstansi = Value
        End Set
    End Property

    Public Property NamaKantor() As SqlString
        Get
            Return _strNamaKantor
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaKantor", "Nama Kantor can't be NULL"))
            End If
            _strNamaKantor = Value
        End Set
    End Property

    Public Property KantorAlamat1() As SqlString
        Get
            Return _strKantorAlamat1
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KantorAlamat1", "Kantor Alamat1 can't be NULL"))
            End If
            _strKantorAlamat1 = Value
        End Set
    End Property

    Public Property KantorAlamat2() As SqlString
        Get
            Return _strKantorAlamat2
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KantorAlamat2", "Kantor Alamat2 can't be NULL"))
            End If
            _strKantorAlamat2 = Value
        End Set
    End Property


    Public Property KantorKota() As SqlString
        Get
            Return _strKantorKota
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KantorKota", "Kantor Kota can't be NULL"))
            End If
            _strKantorKota = Value
        End Set
    End Property

    Public Property KantorNoTelepon() As SqlString
        Get
            Return _strKantorNoTelepon
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KantorNoTelp", "Kantor No Telepon can't be NULL"))
            End If
            _strKantorNoTelepon = Value
        End Set
    End Property

    Public Property Alergi() As SqlString
        Get
            Return _strAlergi
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Alergi", "Alergi can't be NULL"))
            End If
            _strAlergi = Value
        End Set
    End Property

    Public Property noreg() As SqlString
        Get
            Return _strNoReg
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("ANoReg", "NoReg can't be NULL"))
            End If
            _strNoReg = Value
        End Set
    End Property

    Public Property Catatan() As SqlString
        Get
            Return _strCatatan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Catatan", "Catatan can't be NULL"))
            End If
            _strCatatan = Value
        End Set
    End Property

    ''' <summary>
    ''' The inpatient counter is held as SqlDecimal, while the outpatient counter KunjunganRjKe is
    ''' SqlInt32.
    ''' </summary>
    Public Property RawatRiKe() As SqlDecimal
        Get
            Return _intRawatRiKe
        End Get
        Set(ByVal Value As SqlDecimal)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("RawatRIKe", "Rawat RI Ke can't be NULL"))
            End If
            _intRawatRiKe = Value
        End Set
    End Property

    Public Property TglAkhirRawatRi() As SqlDateTime
        Get
            Return _dtTglAkhirRawatRi
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("TglAkhirRawatRI", "Tgl Akhir Rawat RI can't be NULL"))
            End If
            _dtTglAkhirRawatRi = Value
        End Set
    End Property

    Public Property KunjunganRjKe() As SqlInt32
        Get
            Return _intKunjunganRjKe
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("KunjunganRJKe", "Kunjungan RJ can't be NULL"))
            End If
            _intKunjunganRjKe = Value
        End Set
    End Property

    Public Property JmlTrans() As SqlInt32
        Get
            Return _jmlTrans
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("jmltrans", "JumlahTransaksiPasien RJ can't be NULL"))
            End If
            _jmlTrans = Value
        End Set
    End Property

    ''' <summary>
    ''' Last outpatient visit date. UpdateKunjunganRJ reads it through this property and
    ''' UpdateKunjunganRJ_Tgl through the field, so both send the same value.
    ''' </summary>
    Public Property TglAkhirKunjunganRj() As SqlDateTime
        Get
            Return _dtTglAkhirKunjunganRj
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("TglAkhirKunjRJ", "Tgl Akhir Kunjungan RJ can't be NULL"))
            End If
            _dtTglAkhirKunjunganRj = Value
        End Set
    End Property

    Public Property Aktif() As SqlBoolean
        Get
            Return _blnAktif
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Aktif", "Aktif can't be NULL"))
            End If
            _blnAktif = Value
        End Set
    End Property

    Public Property Member() As SqlBoolean
        Get
            Return _blnMember
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Member", "Member can't be NULL"))
            End If
            _blnMember = Value
        End Set
    End Property

    Public Property StatFileRj() As SqlBoolean
        Get
            Return _blnStatFileRj
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("StatFileRj", "Status File RJ can't be NULL"))
            End If
            _blnStatFileRj = Value
        End Set
    End Property

    Public Property StatFileRi() As SqlBoolean
        Get
            Return _blnStatFileRi
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("StatFileRI", "Stat File RI can't be NULL"))
            End If
            _blnStatFileRi = Value
        End Set
    End Property

    ''' <summary>
    ''' Blacklist flag, sent by InsertUpdate, Update, UpdateBlackList and UpdateRegFromReg.
    ''' </summary>
    Public Property Blacklist() As SqlBoolean
        Get
            Return _blnBlacklist
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("BlackList", "Black List can't be NULL"))
            End If
            _blnBlacklist = Value
        End Set
    End Property

    Public Property Pasien() As SqlBoolean
        Get
            Return _blnPasien
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Pasien", "Pasien can't be NULL"))
            End If
            _blnPasien = Value
        End Set
    End Property

    Public Property RakStatusRj() As SqlString
        Get
            Return _strRakStatusRj
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("RakStatusRJ", "RakStatusRJ can't be NULL"))
            End If
            _strRakStatusRj = Value
        End Set
    End Property

    ''' <summary>
    ''' Inpatient rack status. UpdateRakStatusRI takes its rack code from Statfile_RI, not from this
    ''' property.
    ''' </summary>
    Public Property RakStatusRi() As SqlString
        Get
            Return _strRakStatusRi
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("RakStatusRI", "RakStatusRI can't be NULL"))
            End If
            _strRakStatusRi = Value
        End Set
    End Property

    ''' <summary>
    ''' Member number, sent by InsertUpdate, Update, UpdateRegFromReg2 and UpdateMember.
    ''' </summary>
    Public Property NoMember() As SqlString
        Get
            Return _strNoMember
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NoMember", "No Member can't be NULL"))
            End If
            _strNoMember = Value
        End Set
    End Property

    Public Property PeriodeAwal() As SqlDateTime
        Get
            Return _dtPeriodeAwal
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("PeriodeAwal", "Periode Awal can't be NULL"))
            End If
            _dtPeriodeAwal = Value
        End Set
    End Property

    Public Property PeriodeAkhir() As SqlDateTime
        Get
            Return _dtPeriodeAkhir
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("PeriodeAkhir", "Periode Akhir can't be NULL"))
            End If
            _dtPeriodeAkhir = Value
        End Set
    End Property

    Public Property JenisMember() As SqlString
        Get
            Return _strJenisMember
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("JenisMember", "Jenis Member can't be NULL"))
            End If
            _strJenisMember = Value
        End Set
    End Property

    Public Property NamaJenisMember() As SqlString
        Get
            Return _strNamaJenisMember
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaJenisMember", "Nama Jenis Member can't be NULL"))
            End If
            _strNamaJenisMember = Value
        End Set
    End Property

    Public Property PaketMember() As SqlString
        Get
            Return _strPaketMember
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("PaketMember", "Paket Member can't be NULL"))
            End If
            _strPaketMember = Value
        End Set
    End Property

    Public Property NamaPaketMember() As SqlString
        Get
            Return _strNamaPaketmember
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NamaPaketMember", "Nama Paket Member can't be NULL"))
            End If
            _strNamaPaketmember = Value
        End Set
    End Property


    Public Property usrupdate() As SqlString
        Get
            Return _strusrupdate
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Updater", "Updater can't be NULL"))
            End If
            _strusrupdate = Value
        End Set
    End Property


    Public Property Statfile_RI() As SqlString
        Get
            Return _statfile_ri
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("Statfile_RI", "Statfile_RI can't be NULL"))
            End If
            _statfile_ri = Value
        End Set
    End Property

    ''' <summary>
    ''' The only property whose setter accepts null. A null stored here is passed to
    ''' sprs_IsNameExist as a NULL birth date.
    ''' </summary>
    Public Property strtgllahir() As SqlString
        Get
            Return _strtgllahir
        End Get
        Set(ByVal Value As SqlString)

            _strtgllahir = Value
        End Set
    End Property

    Public Property NmPhoto() As SqlString
        Get
            Return _NmPhoto
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw (New ArgumentOutOfRangeException("NmPhoto", "NmPhoto can't be NULL"))
            End If
            _NmPhoto = Value
        End Set
    End Property

#End Region

#Region " Member Variables "
    ''' <summary>
    ''' Backing fields for the properties. SqlTypes structures start out null, so a property never
    ''' set is sent as a NULL parameter by any procedure call that reads it.
    ''' </summary>
    Private _strNoRM As SqlString
    Private _strTitle As SqlString
    Private _strNama As SqlString
    Private _strMarga As SqlString
    Private _strKodeSeks As SqlString
    Private _strTempatLahir As SqlString
    Private _dtTglLahir As SqlDateTime
    Private _intUmurTahun As SqlInt32
    Private _intUmurBulan As SqlInt32
    Private _intUmurHari As SqlInt32
    Private _strKodePendidikan As SqlString
    Private _strKodeStsKawin As SqlString
    Private _strKodePekerjaan As SqlString
    Private _strKodeWargaNegara As SqlString
    Private _strKodeSuku As SqlString
    Private _strNoKTPSIM As SqlString
    Private _strNoPasport As SqlString
    Private _dtTglExpired As SqlDateTime
    Private _strKodeAgama As SqlString
    Private _strNamaSeks As SqlString
    Private _strNamaPendidikan As SqlString
    Private _strNamaStsKawin As SqlString
    Private _strNamaPekerjaan As SqlString
    Private _strNamaWargaNegara As SqlString
    Private _strnamaAyah As SqlString
    Private _strnamaIbu As SqlString
    Private _strnofoto As SqlString
    Private _strNoReg As SqlString
    ''' <summary>
    ''' String field behind Statfile_RI. It is kept apart from the SqlBoolean _blnStatFileRi that
    ''' UpdateStatFileRI sends.
    ''' </summary>
    Private _statfile_ri As SqlString
    Private _strJalan As SqlString
    Private _strGang As SqlString
    Private _strRT As SqlString
    Private _strRW As SqlString
    Private _strKota As SqlString
    Private _strKodePos As SqlString
    Private _strKodeProp As SqlString
    Private _strNoTelp As SqlString
    Private _strNoHP As SqlString
    Private _strNamaKodePos As SqlString
    Private _strNamaPropinsi As SqlString
    Private _strKdInstansi As SqlString
    Private _strNamaKantor As SqlString
    Private _strKantorAlamat1 As SqlString
    Private _strKantorAlamat2 As SqlString
    Private _strKantorKota As SqlString
    Private _strKantorNoTelepon As SqlString
    Private _strBlood As SqlString
    Private _strEmail As SqlString
    Private _strAlergi As SqlString
    Private _strCatatan As SqlString
    Private _intRawatRiKe As SqlDecimal
    Private _dtTglAkhirRawatRi As SqlDateTime
    ''' <summary>
    ''' Outpatient visit counter, read both directly by InsertUpdate and UpdateKunjunganRJ_Tgl and
    ''' through KunjunganRjKe by Update and UpdateKunjunganRJ.
    ''' </summary>
    Private _intKunjunganRjKe As SqlInt32
    Private _jmlTrans As SqlInt32
    Private _dtTglAkhirKunjunganRj As SqlDateTime
    Private _blnAktif As SqlBoolean
    Private _blnMember As SqlBoolean
    Private _blnStatFileRj As SqlBoolean
    Private _blnStatFileRi As SqlBoolean
    Private _blnBlacklist As SqlBoolean
    Private _blnPasien As SqlBoolean
    Private _strRakStatusRj As SqlString
    Private _strRakStatusRi As SqlString
    Private _statfileri As SqlBoolean
    Private _strNoMember As SqlString
    Private _dtPeriodeAwal As SqlDateTime
    Private _dtPeriodeAkhir As SqlDateTime
    Private _strJenisMember As SqlString
    Private _strPaketMember As SqlString
    Private _strNamaJenisMember As SqlString
    Private _strNamaPaketmember As SqlString
    Private _strusrupdate As SqlString
    Private _Photo As SqlString
    Private _NmPhoto As SqlString
    Private _NmFile As SqlString
    ''' <summary>
    ''' Birth date as text for IsNameExist, kept apart from _dtTglLahir, which the write methods
    ''' send as DateTime.
    ''' </summary>
    Private _strtgllahir As SqlString

#End Region

End Class
