' Provides database access for registration records through stored procedures. The read methods
' pass their arguments straight to a procedure and return the rows in a named DataTable. The
' update methods take their inputs from the private SqlTypes fields at the end of the class, so
' callers set the matching properties first and then call the method. Every method opens
' _mainConnection, runs its command and closes the connection in a Finally block. Exceptions
' caught inside the Try blocks are published through ExceptionManager and not rethrown.
' UpdatePasienPulang and UpdateResumePasienRI run their work in a transaction that is committed
' only after every command has succeeded.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports DRAVANIX.Medinfras.Common

''' <summary>
''' One instance holds one set of field values, and every update method reads whatever the
''' properties were last set to. To reuse an instance for another registration, reassign every
''' property the next method reads; a field left over from an earlier call is sent again without any
''' warning.
''' </summary>
Public Class Registrasi
    Inherits BRInteractionBase

    ''' <summary>
    ''' Sets nothing itself, so ConnectionString keeps whatever value the base class gives it.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes the string to the inherited ConnectionString property.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Runs sprm_Get_DynamicStdField with the three arguments unchanged and returns the rows in a
    ''' table named stdfield. A Nothing argument leaves that parameter without a value, which SQL
    ''' Server treats as not supplied. The procedure's default then applies, or the call fails and
    ''' the method returns Nothing.
    ''' </summary>
    Public Function Get_DinamicStandarField(ByVal kduser As String, ByVal kdfield As String, ByVal nmfield As String) As DataTable
        Dim oSqlCmd As SqlCommand
        Dim oSqlAdapt As SqlDataAdapter
        Dim oTable As DataTable

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "sprm_Get_DynamicStdField"
        oSqlCmd.CommandType = CommandType.StoredProcedure

        oTable = New DataTable("stdfield")
        ' The adapter keeps a reference to this command, so setting the connection on the next
        ' line still takes effect when Fill runs.
        oSqlAdapt = New SqlDataAdapter(oSqlCmd)
        oSqlCmd.Connection = _mainConnection
        Try
            oSqlCmd.Parameters.Add(New SqlParameter("@kduser", kduser))
            oSqlCmd.Parameters.Add(New SqlParameter("@kdfield", kdfield))
            oSqlCmd.Parameters.Add(New SqlParameter("@nmfield", nmfield))

            ' The connection is opened explicitly, so Fill does not close it. The Finally closes
            ' it whether Fill succeeds or throws.
            _mainConnection.Open()
            oSqlAdapt.Fill(oTable)
            ' Returning inside Try still runs the Finally. The command and adapter are disposed
            ' there, but the returned table already holds its rows.
            Return oTable
        Catch ex As Exception
            ' After publishing, control leaves the Try without a Return, so the function returns
            ' Nothing. Callers must test for Nothing before reading rows.
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
            oSqlAdapt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern against sprj_Dynamic_Registrasi_SelectOne. NoReg, the field string
    ''' and the pilih number go through unchanged, and the result table is named
    ''' RS_RPTRLPELAYANANRI.
    ''' </summary>
    Public Function Get_DynamicRJREG_MedicalRecord(ByVal noreg As String, ByVal namafield As String, ByVal pilih As Integer) As DataTable
        Dim oSqlCmd As SqlCommand
        Dim oSqlAdapt As SqlDataAdapter
        Dim oTable As DataTable

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "sprj_Dynamic_Registrasi_SelectOne"
        oSqlCmd.CommandType = CommandType.StoredProcedure

        oTable = New DataTable("RS_RPTRLPELAYANANRI")
        oSqlAdapt = New SqlDataAdapter(oSqlCmd)
        oSqlCmd.Connection = _mainConnection
        Try
            oSqlCmd.Parameters.Add(New SqlParameter("@NoReg", noreg))
            oSqlCmd.Parameters.Add(New SqlParameter("@StrParameter", namafield))
            ' The SqlParameter type is inferred from the Integer, so @pilih is sent as an int.
            oSqlCmd.Parameters.Add(New SqlParameter("@pilih", pilih))
            _mainConnection.Open()
            oSqlAdapt.Fill(oTable)

            Return oTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
            oSqlAdapt.Dispose()
        End Try
    End Function

    Public Function Get_DynamicPoli(ByVal kdpoli As String, ByVal namafield As String) As DataTable
        Dim oSqlCmd As SqlCommand
        Dim oSqlAdapt As SqlDataAdapter
        Dim oTable As DataTable

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "sprm_Get_DynamicPoli"
        oSqlCmd.CommandType = CommandType.StoredProcedure

        oTable = New DataTable("Poliklinik")
        oSqlAdapt = New SqlDataAdapter(oSqlCmd)
        oSqlCmd.Connection = _mainConnection
        Try
            oSqlCmd.Parameters.Add(New SqlParameter("@kdpoli", kdpoli))
            oSqlCmd.Parameters.Add(New SqlParameter("@kdfield", namafield))
            _mainConnection.Open()
            oSqlAdapt.Fill(oTable)

            Return oTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
            oSqlAdapt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows of sprj_Transaksi_Header_SelectByNoregPoli for one noreg and kdpoli pair in
    ''' a table named hdtrans. The procedure name is schema-qualified and bracketed, which
    ''' CommandType.StoredProcedure accepts as written.
    ''' </summary>
    Public Function Select_hdTrans_byNoregKdpoli(ByVal noreg As String, ByVal kdpoli As String) As DataTable
        Dim oSqlCmd As SqlCommand
        Dim oSqlAdapt As SqlDataAdapter
        Dim oTable As DataTable

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandType = CommandType.StoredProcedure
        oSqlCmd.CommandText = "dbo.[sprj_Transaksi_Header_SelectByNoregPoli]"
        ' The connection is assigned before the adapter is built, unlike the other readers; either
        ' order works because the adapter uses the command at Fill time.
        oSqlCmd.Connection = _mainConnection

        oTable = New DataTable("hdtrans")
        oSqlAdapt = New SqlDataAdapter(oSqlCmd)

        Try
            oSqlCmd.Parameters.Add(New SqlParameter("@noreg", noreg))
            oSqlCmd.Parameters.Add(New SqlParameter("@kdpoli", kdpoli))
            _mainConnection.Open()
            oSqlAdapt.Fill(oTable)
            Return oTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
            oTable.Dispose()
        End Try
    End Function

#Region "Misc Code "

    ''' <summary>
    ''' Sends NoReg and StatusKIA to sprj_Pasien_Update_statusKia. The function is declared without
    ''' an As clause, so it returns an Object: True after the procedure runs and Nothing when the
    ''' call fails.
    ''' </summary>
    Public Function UpdateStatusKIA()
        Dim oSqlCmd As SqlCommand

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "dbo.[sprj_Pasien_Update_statusKia]"
        oSqlCmd.CommandType = CommandType.StoredProcedure
        oSqlCmd.Connection = _mainConnection

        Try

            ' The ten-argument SqlParameter form fixes the type and size. Here it is Char(15), so
            ' a NoReg longer than 15 characters is cut to 15 before it is sent. A field never set
            ' is a null SqlString and is sent as a database null.
            oSqlCmd.Parameters.Add( _
                New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, _
                0, 0, "", DataRowVersion.Proposed, _noreg))

            oSqlCmd.Parameters.Add( _
                New SqlParameter("@kdsts", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                0, 0, "", DataRowVersion.Proposed, _statuskia))

            _mainConnection.Open()
            ' The row count from ExecuteNonQuery is ignored. True means only that the procedure
            ' ran without error, not that a row changed.
            oSqlCmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Writes NoReg, tglkeluar, JamKeluar, kdkdnkeluar, kdcarakeluar, kdtdklanjut, Catatan and
    ''' UsrUpdate through sprj_Registrasi_Update_PasienKeluar. It reads _kdkdnkeluar and
    ''' _kdtdklanjut, while UpdateKeadaanKeluarRD reads _kdkeadaankeluar and _tindaklanjut. The
    ''' properties a caller sets must therefore match the method it calls. It returns True on
    ''' success and False when the call fails.
    ''' </summary>
    Public Function Update_PasienKeluar() As Boolean
        Dim oSqlCmd As SqlCommand

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "sprj_Registrasi_Update_PasienKeluar"
        oSqlCmd.CommandType = CommandType.StoredProcedure
        oSqlCmd.Connection = _mainConnection

        Try
            oSqlCmd.Parameters.Add( _
            New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, _
            0, 0, "", DataRowVersion.Proposed, _noreg))

            ' Sent as DateTime with size 8 and no precision or scale; an unset tglkeluar goes out
            ' as a database null.
            oSqlCmd.Parameters.Add( _
             New SqlParameter("@tglkeluar", SqlDbType.DateTime, 8, ParameterDirection.Input, False, _
             0, 0, "", DataRowVersion.Proposed, _tglkeluar))

            oSqlCmd.Parameters.Add( _
               New SqlParameter("@jamkeluar", SqlDbType.Char, 5, ParameterDirection.Input, False, _
               0, 0, "", DataRowVersion.Proposed, _jamkeluar))

            oSqlCmd.Parameters.Add( _
          New SqlParameter("@kdkdnkeluar", SqlDbType.Char, 10, ParameterDirection.Input, False, _
          0, 0, "", DataRowVersion.Proposed, _kdkdnkeluar))

            oSqlCmd.Parameters.Add( _
         New SqlParameter("@kdcarakeluar", SqlDbType.Char, 10, ParameterDirection.Input, False, _
         0, 0, "", DataRowVersion.Proposed, _kdcarakeluar))


            oSqlCmd.Parameters.Add( _
        New SqlParameter("@kdtdklanjut", SqlDbType.Char, 15, ParameterDirection.Input, False, _
        0, 0, "", DataRowVersion.Proposed, _kdtdklanjut))

            ' Catatan is capped at 1000 characters here. UpdateKeadaanKeluarRD sends the same
            ' field as Text sized to its actual length.
            oSqlCmd.Parameters.Add( _
       New SqlParameter("@catatan", SqlDbType.VarChar, 1000, ParameterDirection.Input, False, _
       0, 0, "", DataRowVersion.Proposed, _catatan))

            ' @usrupdate is VarChar(1000) here but Char(10) in the other update methods. A longer
            ' user code therefore arrives whole here and is cut to ten characters there.
            oSqlCmd.Parameters.Add( _
     New SqlParameter("@usrupdate", SqlDbType.VarChar, 1000, ParameterDirection.Input, False, _
     0, 0, "", DataRowVersion.Proposed, _usrupdate))

            _mainConnection.Open()
            oSqlCmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Same as Get_DynamicRJREG_MedicalRecord except that it calls
    ''' spri_Dynamic_Registrasi_SelectOne and names the table REG_RI.
    ''' </summary>
    Public Function Get_DynamicRIREG_MedicalRecord(ByVal noreg As String, ByVal namafield As String, ByVal pilih As Integer) As DataTable
        Dim oSqlCmd As SqlCommand
        Dim oSqlAdapt As SqlDataAdapter
        Dim oTable As DataTable

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "spri_Dynamic_Registrasi_SelectOne"
        oSqlCmd.CommandType = CommandType.StoredProcedure

        oTable = New DataTable("REG_RI")
        oSqlAdapt = New SqlDataAdapter(oSqlCmd)
        oSqlCmd.Connection = _mainConnection
        Try
            oSqlCmd.Parameters.Add(New SqlParameter("@NoReg", noreg))
            oSqlCmd.Parameters.Add(New SqlParameter("@StrParameter", namafield))
            oSqlCmd.Parameters.Add(New SqlParameter("@pilih", pilih))
            _mainConnection.Open()
            oSqlAdapt.Fill(oTable)

            Return oTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
            oSqlAdapt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs four procedures as one unit. spri_registrasi_update_PasienPulang receives the
    ''' registration and resume fields. spri_ttidur_updatestatusttidur sets Nott's status to a fixed
    ''' literal, and spri_ttidur_updatenoreg writes an empty NoReg against Nott.
    ''' spri_historytempattidur_insert then adds a history row. Every parameter is built before the
    ''' connection opens, and all four commands then share one transaction. Returns True after
    ''' commit and False after a rollback.
    ''' </summary>
    Public Function UpdatePasienPulang() As Boolean
        Dim oSqlCmd As SqlCommand
        Dim oSqlCmdTT As SqlCommand
        Dim oSqlCmdnoreg As SqlCommand
        Dim oSqlCmdHistItpi As SqlCommand

        ' All four commands use _mainConnection, because commands inside one SqlTransaction must
        ' share its connection.
        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "spri_registrasi_update_PasienPulang"
        oSqlCmd.CommandType = CommandType.StoredProcedure
        oSqlCmd.Connection = _mainConnection

        oSqlCmdTT = New SqlCommand
        oSqlCmdTT.CommandText = "spri_ttidur_updatestatusttidur"
        oSqlCmdTT.CommandType = CommandType.StoredProcedure
        oSqlCmdTT.Connection = _mainConnection

        oSqlCmdnoreg = New SqlCommand
        oSqlCmdnoreg.CommandText = "spri_ttidur_updatenoreg"
        oSqlCmdnoreg.CommandType = CommandType.StoredProcedure
        oSqlCmdnoreg.Connection = _mainConnection

        oSqlCmdHistItpi = New SqlCommand
        oSqlCmdHistItpi.CommandText = "spri_historytempattidur_insert"
        oSqlCmdHistItpi.CommandType = CommandType.StoredProcedure
        oSqlCmdHistItpi.Connection = _mainConnection

        ' An exception raised while the parameters below are built goes to the caller rather
        ' than being published; the connection is not open yet.

        oSqlCmd.Parameters.Add( _
               New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, _
               0, 0, "", DataRowVersion.Proposed, _noreg))

        ' Norm is read only by this method.
        oSqlCmd.Parameters.Add( _
              New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, _
              0, 0, "", DataRowVersion.Proposed, _norm))

        ' @keluar is a Bit. The _keluar field starts null, so an unset Keluar is sent as a
        ' database null.
        oSqlCmd.Parameters.Add( _
            New SqlParameter("@keluar", SqlDbType.Bit, 1, ParameterDirection.Input, False, _
            0, 0, "", DataRowVersion.Proposed, _keluar))

        ' This is the only method that gives the DateTime parameters a precision of 23 and a scale
        ' of 3; the value sent is still the tglkeluar field.
        oSqlCmd.Parameters.Add( _
           New SqlParameter("@tglkeluar", SqlDbType.DateTime, 8, ParameterDirection.Input, False, _
           23, 3, "", DataRowVersion.Proposed, _tglkeluar))

        oSqlCmd.Parameters.Add( _
            New SqlParameter("@jamkeluar", SqlDbType.Char, 5, ParameterDirection.Input, False, _
            0, 0, "", DataRowVersion.Proposed, _jamkeluar))

        oSqlCmd.Parameters.Add( _
            New SqlParameter("@kdkeadaankeluar", SqlDbType.Char, 10, ParameterDirection.Input, False, _
            0, 0, "", DataRowVersion.Proposed, _kdkeadaankeluar))

        oSqlCmd.Parameters.Add( _
            New SqlParameter("@kdcarakeluar", SqlDbType.Char, 10, ParameterDirection.Input, False, _
            0, 0, "", DataRowVersion.Proposed, _kdcarakeluar))

        ' Within this method, UsrUpdate is sent to every command as Char(10).
        oSqlCmd.Parameters.Add( _
          New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, _
          0, 0, "", DataRowVersion.Proposed, _usrupdate))

        ' The four resume texts are each VarChar(255), and longer text is cut to 255 characters.
        ' UpdateResumePasienRI sends the same four fields with the same sizes.
        oSqlCmd.Parameters.Add( _
           New SqlParameter("@ResumeKeterangan", SqlDbType.VarChar, 255, ParameterDirection.Input, False, _
           0, 0, "", DataRowVersion.Proposed, _resumeketerangan))

        oSqlCmd.Parameters.Add( _
           New SqlParameter("@ResumeTindakkan", SqlDbType.VarChar, 255, ParameterDirection.Input, False, _
           0, 0, "", DataRowVersion.Proposed, _resumetindakkan))

        oSqlCmd.Parameters.Add( _
           New SqlParameter("@ResumeSaran", SqlDbType.VarChar, 255, ParameterDirection.Input, False, _
           0, 0, "", DataRowVersion.Proposed, _resumesaran))

        oSqlCmd.Parameters.Add( _
           New SqlParameter("@ResumeObat", SqlDbType.VarChar, 255, ParameterDirection.Input, False, _
           0, 0, "", DataRowVersion.Proposed, _resumeobat))

        ' Nott keys three of the four commands: the two ttidur updates and the history insert.
        oSqlCmdTT.Parameters.Add( _
                   New SqlParameter("@nott", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                   0, 0, "", DataRowVersion.Proposed, _nott))

        ' The status is the fixed literal 03 and does not depend on any field.
        oSqlCmdTT.Parameters.Add( _
                New SqlParameter("@statustt", SqlDbType.Char, 5, ParameterDirection.Input, False, _
                0, 0, "", DataRowVersion.Proposed, New SqlString("03")))

        oSqlCmdTT.Parameters.Add( _
                  New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                  0, 0, "", DataRowVersion.Proposed, _usrupdate))

        oSqlCmdnoreg.Parameters.Add( _
    New SqlParameter("@nott", SqlDbType.Char, 10, ParameterDirection.Input, False, _
    0, 0, "", DataRowVersion.Proposed, _nott))

        ' For this Nott, @noreg is sent as an empty SqlString rather than as a database null.
        oSqlCmdnoreg.Parameters.Add( _
               New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, _
               0, 0, "", DataRowVersion.Proposed, New SqlString("")))

        oSqlCmdnoreg.Parameters.Add( _
                  New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                  0, 0, "", DataRowVersion.Proposed, _usrupdate))

        ' The tglkeluar setter rejects null, so this branch runs only on an instance where
        ' tglkeluar was never assigned. The history row is then stamped with today's date at
        ' midnight, built by DateSerial from Date.Now, and with the current time formatted by
        ' FORMAT_TIME.
        If _tglkeluar.IsNull Then
            oSqlCmdHistItpi.Parameters.Add( _
                      New SqlParameter("@tgl", SqlDbType.DateTime, 8, ParameterDirection.Input, False, _
                      23, 3, "", DataRowVersion.Proposed, New SqlDateTime(DateSerial(Date.Now.Year, Date.Now.Month, Date.Now.Day))))

            oSqlCmdHistItpi.Parameters.Add( _
                      New SqlParameter("@jam", SqlDbType.Char, 5, ParameterDirection.Input, False, _
                      0, 0, "", DataRowVersion.Proposed, New SqlString(Format(Date.Now, Constants.FormatString.FORMAT_TIME))))
        Else
            ' With tglkeluar set, the history row reuses the registration's own tglkeluar and
            ' JamKeluar, so both records carry the same moment.
            oSqlCmdHistItpi.Parameters.Add( _
                      New SqlParameter("@tgl", SqlDbType.DateTime, 8, ParameterDirection.Input, False, _
                      23, 3, "", DataRowVersion.Proposed, _tglkeluar))

            oSqlCmdHistItpi.Parameters.Add( _
                       New SqlParameter("@jam", SqlDbType.Char, 5, ParameterDirection.Input, False, _
                       0, 0, "", DataRowVersion.Proposed, _jamkeluar))
        End If

        oSqlCmdHistItpi.Parameters.Add( _
                New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, _
                0, 0, "", DataRowVersion.Proposed, _noreg))

        ' Kdruang, Kdkelas and Kdsmf are sent only to this history insert.
        oSqlCmdHistItpi.Parameters.Add( _
                   New SqlParameter("@kdruang", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                   0, 0, "", DataRowVersion.Proposed, _kdruang))

        oSqlCmdHistItpi.Parameters.Add( _
               New SqlParameter("@kdkelas", SqlDbType.Char, 10, ParameterDirection.Input, False, _
               0, 0, "", DataRowVersion.Proposed, _kdkelas))

        oSqlCmdHistItpi.Parameters.Add( _
               New SqlParameter("@nott", SqlDbType.Char, 10, ParameterDirection.Input, False, _
               0, 0, "", DataRowVersion.Proposed, _nott))

        oSqlCmdHistItpi.Parameters.Add( _
               New SqlParameter("@kdsmf", SqlDbType.Char, 10, ParameterDirection.Input, False, _
               0, 0, "", DataRowVersion.Proposed, _kdsmf))

        oSqlCmdHistItpi.Parameters.Add( _
                 New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                 0, 0, "", DataRowVersion.Proposed, _usrupdate))

        ' @counter is declared as a Decimal(18,0) output parameter. When the command runs, the
        ' value the procedure outputs replaces the initial 0 in this parameter.
        oSqlCmdHistItpi.Parameters.Add( _
                New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Output, False, _
                18, 0, "", DataRowVersion.Proposed, New SqlDecimal(0)))


        ' Chooses @tipetr, @matik48 and @matil48 from tglkeluar and Kdkeadaankeluar. With
        ' tglkeluar set, code 04 gives 05, 1, 0 and code 05 gives 05, 0, 1. Any other code gives
        ' 06, 0, 0. With tglkeluar unset, the values are 07, 0, 0, and Kdkeadaankeluar is never
        ' read.
        If Not _tglkeluar.IsNull Then
            ' Trim lets a code padded with blanks match, for example 04 followed by eight spaces
            ' in a Char(10) value. Reading .Value throws SqlNullValueException if tglkeluar is set
            ' but Kdkeadaankeluar is not.
            If _kdkeadaankeluar.Value.Trim = "04" Then
                oSqlCmdHistItpi.Parameters.Add( _
                        New SqlParameter("@tipetr", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                        0, 0, "", DataRowVersion.Proposed, New SqlString("05")))

                oSqlCmdHistItpi.Parameters.Add( _
                        New SqlParameter("@matik48", SqlDbType.SmallInt, 2, ParameterDirection.Input, False, _
                        0, 0, "", DataRowVersion.Proposed, New SqlInt16(1)))

                oSqlCmdHistItpi.Parameters.Add( _
                        New SqlParameter("@matil48", SqlDbType.SmallInt, 2, ParameterDirection.Input, False, _
                        0, 0, "", DataRowVersion.Proposed, New SqlInt16(0)))
            ElseIf _kdkeadaankeluar.Value.Trim = "05" Then
                oSqlCmdHistItpi.Parameters.Add( _
                        New SqlParameter("@tipetr", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                        0, 0, "", DataRowVersion.Proposed, New SqlString("05")))

                oSqlCmdHistItpi.Parameters.Add( _
                        New SqlParameter("@matik48", SqlDbType.SmallInt, 2, ParameterDirection.Input, False, _
                        0, 0, "", DataRowVersion.Proposed, New SqlInt16(0)))

                oSqlCmdHistItpi.Parameters.Add( _
                        New SqlParameter("@matil48", SqlDbType.SmallInt, 2, ParameterDirection.Input, False, _
                        0, 0, "", DataRowVersion.Proposed, New SqlInt16(1)))
            Else
                oSqlCmdHistItpi.Parameters.Add( _
                        New SqlParameter("@tipetr", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                        0, 0, "", DataRowVersion.Proposed, New SqlString("06")))

                oSqlCmdHistItpi.Parameters.Add( _
                        New SqlParameter("@matik48", SqlDbType.SmallInt, 2, ParameterDirection.Input, False, _
                        0, 0, "", DataRowVersion.Proposed, New SqlInt16(0)))

                oSqlCmdHistItpi.Parameters.Add( _
                        New SqlParameter("@matil48", SqlDbType.SmallInt, 2, ParameterDirection.Input, False, _
                        0, 0, "", DataRowVersion.Proposed, New SqlInt16(0)))
            End If
        Else
            oSqlCmdHistItpi.Parameters.Add( _
                        New SqlParameter("@tipetr", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                        0, 0, "", DataRowVersion.Proposed, New SqlString("07")))

            oSqlCmdHistItpi.Parameters.Add( _
                       New SqlParameter("@matik48", SqlDbType.SmallInt, 2, ParameterDirection.Input, False, _
                       0, 0, "", DataRowVersion.Proposed, New SqlInt16(0)))

            oSqlCmdHistItpi.Parameters.Add( _
                     New SqlParameter("@matil48", SqlDbType.SmallInt, 2, ParameterDirection.Input, False, _
                     0, 0, "", DataRowVersion.Proposed, New SqlInt16(0)))
        End If

        ' The connection must be open before Begintrans, since a transaction can only start on an
        ' open connection.
        _mainConnection.Open()
        Begintrans()
        ' Each command must carry the transaction. A command run on a connection with a pending
        ' local transaction but no Transaction set fails to execute.
        oSqlCmd.Transaction = _transaction
        oSqlCmdTT.Transaction = _transaction
        oSqlCmdnoreg.Transaction = _transaction
        oSqlCmdHistItpi.Transaction = _transaction

        Try
            ' The commands run in this fixed order. A failure at any step skips the remaining
            ' steps and rolls back those already run.
            oSqlCmd.ExecuteNonQuery()
            oSqlCmdTT.ExecuteNonQuery()
            oSqlCmdnoreg.ExecuteNonQuery()
            oSqlCmdHistItpi.ExecuteNonQuery()

            CommitTrans()

            Return True
        Catch ex As Exception
            ' Rolling back before publishing undoes the earlier steps even if publishing itself
            ' throws.
            RollBackTrans()
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _transaction.Dispose()
            oSqlCmd.Dispose()
            oSqlCmdTT.Dispose()
            oSqlCmdnoreg.Dispose()
            oSqlCmdHistItpi.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes NoReg, UsrUpdate and the four resume texts through
    ''' spri_registrasi_update_ResumePasien inside a transaction. It returns True after commit and
    ''' False after rollback.
    ''' </summary>
    Public Function UpdateResumePasienRI() As Boolean
        Dim oSqlCmd As SqlCommand
        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "spri_registrasi_update_ResumePasien"
        oSqlCmd.CommandType = CommandType.StoredProcedure
        oSqlCmd.Connection = _mainConnection

        ' The connection opens before the parameters are added and outside the Try. An exception
        ' between here and the Try therefore reaches the caller without the Finally running.
        _mainConnection.Open()
        oSqlCmd.Parameters.Add( _
                   New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, _
                   0, 0, "", DataRowVersion.Proposed, _noreg))

        oSqlCmd.Parameters.Add( _
              New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, _
              0, 0, "", DataRowVersion.Proposed, _usrupdate))

        oSqlCmd.Parameters.Add( _
           New SqlParameter("@ResumeKeterangan", SqlDbType.VarChar, 255, ParameterDirection.Input, False, _
           0, 0, "", DataRowVersion.Proposed, _resumeketerangan))

        oSqlCmd.Parameters.Add( _
           New SqlParameter("@ResumeTindakkan", SqlDbType.VarChar, 255, ParameterDirection.Input, False, _
           0, 0, "", DataRowVersion.Proposed, _resumetindakkan))

        oSqlCmd.Parameters.Add( _
           New SqlParameter("@ResumeSaran", SqlDbType.VarChar, 255, ParameterDirection.Input, False, _
           0, 0, "", DataRowVersion.Proposed, _resumesaran))

        oSqlCmd.Parameters.Add( _
           New SqlParameter("@ResumeObat", SqlDbType.VarChar, 255, ParameterDirection.Input, False, _
           0, 0, "", DataRowVersion.Proposed, _resumeobat))

        ' Begintrans runs outside the Try, so the rollback in the Catch covers only the procedure
        ' call and the commit.
        Begintrans()
        oSqlCmd.Transaction = _transaction

        Try
            oSqlCmd.ExecuteNonQuery()
            CommitTrans()
            Return True

        Catch ex As Exception
            RollBackTrans()
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _transaction.Dispose()
            oSqlCmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same as Get_DynamicRJREG_MedicalRecord except that it calls
    ''' sprd_Dynamic_Registrasi_SelectOne. The table is also named REG_RI, the same name used by
    ''' Get_DynamicRIREG_MedicalRecord.
    ''' </summary>
    Public Function Get_DynamicRDREG_MedicalRecord(ByVal noreg As String, ByVal namafield As String, ByVal pilih As Integer) As DataTable
        Dim oSqlCmd As SqlCommand
        Dim oSqlAdapt As SqlDataAdapter
        Dim oTable As DataTable

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "sprd_Dynamic_Registrasi_SelectOne"
        oSqlCmd.CommandType = CommandType.StoredProcedure

        oTable = New DataTable("REG_RI")
        oSqlAdapt = New SqlDataAdapter(oSqlCmd)
        oSqlCmd.Connection = _mainConnection
        Try
            oSqlCmd.Parameters.Add(New SqlParameter("@NoReg", noreg))
            oSqlCmd.Parameters.Add(New SqlParameter("@StrParameter", namafield))
            oSqlCmd.Parameters.Add(New SqlParameter("@pilih", pilih))
            _mainConnection.Open()
            oSqlAdapt.Fill(oTable)

            Return oTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
            oSqlAdapt.Dispose()
        End Try
    End Function

    Public Function UpdateKeadaanKeluarRD() As Boolean
        Dim oSqlCmd As SqlCommand

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "sprd_registrasi_UpdateKeadaanKeluar"
        oSqlCmd.CommandType = CommandType.StoredProcedure
        oSqlCmd.Connection = _mainConnection

        Try
            oSqlCmd.Parameters.Add( _
              New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, _
                0, 0, "", DataRowVersion.Proposed, _noreg))

            oSqlCmd.Parameters.Add( _
                New SqlParameter("@tgldisposisi", SqlDbType.DateTime, 8, ParameterDirection.Input, False, _
                23, 3, "", DataRowVersion.Proposed, _tglkeluar))

            oSqlCmd.Parameters.Add( _
               New SqlParameter("@jamdisposisi", SqlDbType.Char, 5, ParameterDirection.Input, False, _
               0, 0, "", DataRowVersion.Proposed, _jamkeluar))

            oSqlCmd.Parameters.Add( _
              New SqlParameter("@dokterrawat", SqlDbType.Char, 10, ParameterDirection.Input, False, _
              0, 0, "", DataRowVersion.Proposed, _dokterrawat))

            ' Kdkeadaankeluar is sent under the name @kdnkeluar, and TindakLanjut below under
            ' @tdklanjut.
            oSqlCmd.Parameters.Add( _
              New SqlParameter("@kdnkeluar", SqlDbType.Char, 10, ParameterDirection.Input, False, _
              0, 0, "", DataRowVersion.Proposed, _kdkeadaankeluar))

            oSqlCmd.Parameters.Add( _
            New SqlParameter("@crkeluar", SqlDbType.Char, 10, ParameterDirection.Input, False, _
              0, 0, "", DataRowVersion.Proposed, _kdcarakeluar))

            oSqlCmd.Parameters.Add( _
          New SqlParameter("@tdklanjut", SqlDbType.Char, 10, ParameterDirection.Input, False, _
            0, 0, "", DataRowVersion.Proposed, _tindaklanjut))


            ' The size comes from the current text, so Catatan abc gives a Text size of 3. Reading
            ' .Value throws SqlNullValueException when Catatan is unset. That happens inside the
            ' Try, so the exception is published and the method returns False without running the
            ' procedure.
            oSqlCmd.Parameters.Add( _
            New SqlParameter("@catatan", SqlDbType.Text, _catatan.Value.Length, ParameterDirection.Input, False, _
            0, 0, "", DataRowVersion.Proposed, _catatan))


            _mainConnection.Open()
            oSqlCmd.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Same as Get_DynamicRJREG_MedicalRecord except that it calls
    ''' spmd_Dynamic_Registrasi_SelectOne and names the table REG_MD.
    ''' </summary>
    Public Function Get_DynamicMDREG_MedicalRecord(ByVal noreg As String, ByVal namafield As String, ByVal pilih As Integer) As DataTable
        Dim oSqlCmd As SqlCommand
        Dim oSqlAdapt As SqlDataAdapter
        Dim oTable As DataTable

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "spmd_Dynamic_Registrasi_SelectOne"
        oSqlCmd.CommandType = CommandType.StoredProcedure

        oTable = New DataTable("REG_MD")
        oSqlAdapt = New SqlDataAdapter(oSqlCmd)
        oSqlCmd.Connection = _mainConnection
        Try
            oSqlCmd.Parameters.Add(New SqlParameter("@NoReg", noreg))
            oSqlCmd.Parameters.Add(New SqlParameter("@StrParameter", namafield))
            oSqlCmd.Parameters.Add(New SqlParameter("@pilih", pilih))
            _mainConnection.Open()
            oSqlAdapt.Fill(oTable)

            Return oTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
            oSqlAdapt.Dispose()
        End Try
    End Function


#Region "Master Get"

    Public Function GetPaymentByNoreg(ByVal AppID As String) As DataTable
        Dim oSqlCmd As SqlCommand
        Dim oSqlAdapt As SqlDataAdapter
        Dim oTable As DataTable

        oSqlCmd = New SqlCommand
        oSqlCmd.CommandText = "GetPaymentByNoreg"
        oSqlCmd.CommandType = CommandType.StoredProcedure

        oTable = New DataTable("GetPaymentByNoreg")
        oSqlAdapt = New SqlDataAdapter(oSqlCmd)
        oSqlCmd.Connection = _mainConnection

        Try

            ' AddWithValue infers each parameter's SQL type from its value: a SqlString here and a
            ' String on the next line.
            oSqlCmd.Parameters.AddWithValue("@Noreg", _noreg)
            oSqlCmd.Parameters.AddWithValue("@AppID", AppID)

            _mainConnection.Open()
            oSqlAdapt.Fill(oTable)
            Return oTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oSqlCmd.Dispose()
            oSqlAdapt.Dispose()
        End Try
    End Function

#End Region

#Region "Dataheader"
    ''' <summary>
    ''' Backing fields for the update methods. Each is a SqlTypes value that starts null, and only
    ''' the property setters write them. Every setter except PoliBPJS, DPJP and kdPoli rejects null,
    ''' so a null in those other fields means the property was never set on this instance.
    ''' </summary>
    Private _noreg As SqlTypes.SqlString
    Private _statuskia As SqlTypes.SqlString
    Private _kdkdnkeluar As SqlTypes.SqlString
    Private _jamkeluar As SqlTypes.SqlString
    Private _kdcarakeluar As SqlTypes.SqlString
    Private _kdtdklanjut As SqlTypes.SqlString
    Private _catatan As SqlTypes.SqlString
    Private _usrupdate As SqlTypes.SqlString
    Private _kddokter As SqlTypes.SqlString
    Private _poliBPJS As SqlTypes.SqlString
    Private _kdDPJP As SqlTypes.SqlString
    Private _kdpoli As SqlTypes.SqlString

    '-- Additional field 
    Private _tglkeluar As SqlTypes.SqlDateTime
    ''' <summary>
    ''' _nott is read only by UpdatePasienPulang, by its last three commands.
    ''' </summary>
    Private _nott As SqlTypes.SqlString
    Private _kdkeadaankeluar As SqlTypes.SqlString
    Private _kdruang As SqlTypes.SqlString
    Private _kdkelas As SqlTypes.SqlString
    Private _kdsmf As SqlTypes.SqlString
    Private _norm As SqlTypes.SqlString
    ''' <summary>
    ''' _keluar is the only SqlBoolean field and is sent as a Bit.
    ''' </summary>
    Private _keluar As SqlTypes.SqlBoolean
    Private _resumeketerangan As SqlTypes.SqlString
    Private _resumetindakkan As SqlTypes.SqlString
    Private _resumesaran As SqlTypes.SqlString
    Private _resumeobat As SqlTypes.SqlString

    'update disposisi
    Private _dokterrawat As SqlTypes.SqlString
    ''' <summary>
    ''' _tindaklanjut is read only by UpdateKeadaanKeluarRD; Update_PasienKeluar reads _kdtdklanjut
    ''' instead.
    ''' </summary>
    Private _tindaklanjut As SqlTypes.SqlString

    'registrasi_header
    '- NoReg (char(15), not null)
    Public Property NoReg() As SqlTypes.SqlString
        Get
            Return (Me._noreg)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Only IsNull is checked, so any non-null string is accepted however short. A null
            ' raises ArgumentOutOfRangeException and leaves the previous value in place.
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("NoReg", "NoReg can't be empty")
            Else
                Me._noreg = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read only by UpdateStatusKIA, as Char(10).
    ''' </summary>
    Public Property StatusKIA() As SqlTypes.SqlString
        Get
            Return (Me._statuskia)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("statuskia", "statuskia can't be empty")
            Else
                Me._statuskia = Value
            End If
        End Set
    End Property

    Public Property kdkdnkeluar() As SqlTypes.SqlString
        Get
            Return (Me._kdkdnkeluar)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("kdkdnkeluar", "kdkdnkeluar can't be empty")
            Else
                Me._kdkdnkeluar = Value
            End If
        End Set
    End Property

    Public Property kdcarakeluar() As SqlTypes.SqlString
        Get
            Return (Me._kdcarakeluar)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("kdcarakeluar", "kdcarakeluar can't be empty")
            Else
                Me._kdcarakeluar = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read only by Update_PasienKeluar, where it is Char(15) rather than Char(10).
    ''' </summary>
    Public Property kdtdklanjut() As SqlTypes.SqlString
        Get
            Return (Me._kdtdklanjut)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("kdtdklanjut", "kdtdklanjut can't be empty")
            Else
                Me._kdtdklanjut = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Must be set before UpdateKeadaanKeluarRD is called, because that method sizes its parameter
    ''' from this value's length. Update_PasienKeluar caps the same value at 1000 characters.
    ''' </summary>
    Public Property Catatan() As SqlTypes.SqlString
        Get
            Return (Me._catatan)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("Catatan", "Catatan can't be empty")
            Else
                Me._catatan = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sent by Update_PasienKeluar, by all four commands of UpdatePasienPulang and by
    ''' UpdateResumePasienRI. UpdateStatusKIA and UpdateKeadaanKeluarRD do not send it.
    ''' </summary>
    Public Property UsrUpdate() As SqlTypes.SqlString
        Get
            Return (Me._usrupdate)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("UsrUpdate", "UsrUpdate can't be empty")
            Else
                Me._usrupdate = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sent as Char(5) wherever it is used. In UpdatePasienPulang it reaches the history row only
    ''' when tglkeluar is set.
    ''' </summary>
    Public Property JamKeluar() As SqlTypes.SqlString
        Get
            Return (Me._jamkeluar)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("jamkeluar", "jamkeluar can't be empty")
            Else
                Me._jamkeluar = Value
            End If
        End Set
    End Property


    '-- Additional field
    Public Property tglkeluar() As SqlTypes.SqlDateTime
        Get
            Return (Me._tglkeluar)
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            ' Because null is rejected here, the current-date branch of UpdatePasienPulang is
            ' reachable only when this property was never assigned.
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("UsrUpdate", "UsrUpdate can't be empty")
            Else
                Me._tglkeluar = Value
            End If
        End Set
    End Property

    Public Property Nott() As SqlTypes.SqlString
        Get
            Return (Me._nott)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' A change here moves all three Nott-keyed commands of UpdatePasienPulang together.
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("nott", "nott can't be empty")
            Else
                Me._nott = Value
            End If
        End Set
    End Property

    Public Property Kdruang() As SqlTypes.SqlString
        Get
            Return (Me._kdruang)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Sent, like Kdkelas and Kdsmf, only to the history insert in UpdatePasienPulang.
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("kdruang", "kdruang can't be empty")
            Else
                Me._kdruang = Value
            End If
        End Set
    End Property

    Public Property Kdkelas() As SqlTypes.SqlString
        Get
            Return (Me._kdkelas)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("Kdkelas", "Kdkelas can't be empty")
            Else
                Me._kdkelas = Value
            End If
        End Set
    End Property

    Public Property Kdsmf() As SqlTypes.SqlString
        Get
            Return (Me._kdsmf)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("Kdsmf", "Kdsmf can't be empty")
            Else
                Me._kdsmf = Value
            End If
        End Set
    End Property

    Public Property Kdkeadaankeluar() As SqlTypes.SqlString
        Get
            Return (Me._kdkeadaankeluar)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Compared after Trim against 04 and 05 in UpdatePasienPulang, and only when tglkeluar
            ' is set.
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("Kdkeadaankeluar", "Kdkeadaankeluar can't be empty")
            Else
                Me._kdkeadaankeluar = Value
            End If
        End Set
    End Property

    Public Property Norm() As SqlTypes.SqlString
        Get
            Return (Me._norm)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Read only by UpdatePasienPulang, as Char(15).
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("norm", "norm can't be empty")
            Else
                Me._norm = Value
            End If
        End Set
    End Property


    Public Property Keluar() As SqlTypes.SqlBoolean
        Get
            Return (Me._keluar)
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' A SqlBoolean that is false is not null, so false is accepted; only an unset value is
            ' rejected.
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("keluar", "keluar can't be empty")
            Else
                Me._keluar = Value
            End If
        End Set
    End Property

    Public Property ResumeKeterangan() As SqlTypes.SqlString
        Get
            Return (Me._resumeketerangan)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' ResumeKeterangan, ResumeTindakkan, ResumeSaran and ResumeObat are always sent
            ' together, by both UpdatePasienPulang and UpdateResumePasienRI.
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("ResumeKeterangan", "ResumeKeterangan can't be empty")
            Else
                Me._resumeketerangan = Value
            End If
        End Set
    End Property

    Public Property ResumeTindakkan() As SqlTypes.SqlString
        Get
            Return (Me._resumetindakkan)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("ResumeTindakkan", "ResumeTindakkan can't be empty")
            Else
                Me._resumetindakkan = Value
            End If
        End Set
    End Property

    Public Property ResumeSaran() As SqlTypes.SqlString
        Get
            Return (Me._resumesaran)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("ResumeSaran", "ResumeSaran can't be empty")
            Else
                Me._resumesaran = Value
            End If
        End Set
    End Property

    Public Property ResumeObat() As SqlTypes.SqlString
        Get
            Return (Me._resumeobat)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("ResumeObat", "ResumeObat can't be empty")
            Else
                Me._resumeobat = Value
            End If
        End Set
    End Property

    Public Property DokterRawat() As SqlTypes.SqlString
        Get
            Return (Me._dokterrawat)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Read only by UpdateKeadaanKeluarRD, as @dokterrawat.
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("DokterRawat", "DokterRawat can't be empty")
            Else
                Me._dokterrawat = Value
            End If
        End Set
    End Property

    Public Property TindakLanjut() As SqlTypes.SqlString
        Get
            Return (Me._tindaklanjut)
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull() Then
                Throw New ArgumentOutOfRangeException("TindakLanjut", "TindakLanjut can't be empty")
            Else
                Me._tindaklanjut = Value
            End If
        End Set
    End Property

    Public Property kddokter() As SqlTypes.SqlString
        Get
            Return Me._kddokter
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kddokter", "Kode Dokter can't be NULL")
            Else
                Me._kddokter = Value
            End If
        End Set
    End Property

    Public Property PoliBPJS() As SqlTypes.SqlString
        Get
            Return Me._poliBPJS
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Unlike the properties above, this setter and the next two accept null, so assigning
            ' a null SqlString clears the stored value.
            Me._poliBPJS = Value
        End Set
    End Property

    Public Property DPJP() As SqlTypes.SqlString
        Get
            Return Me._kdDPJP
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            Me._kdDPJP = Value
        End Set
    End Property

    Public Property kdPoli() As SqlTypes.SqlString
        Get
            Return Me._kdpoli
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            Me._kdpoli = Value
        End Set
    End Property

#End Region
End Class
