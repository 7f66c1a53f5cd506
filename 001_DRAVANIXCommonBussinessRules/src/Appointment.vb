' Wraps one appointment record for a set of SQL Server stored procedures: callers set its
' properties, then call one method, which builds a SqlCommand from the fields it needs and runs it
' on the inherited _mainConnection. Each method follows the same cycle: bind parameters, open the
' shared connection, run a non-query or fill a DataTable, publish any exception through
' ExceptionManager, then close the connection and dispose the command in Finally. Because every
' call opens and closes that one connection, calls on the same instance must not overlap. Property
' setters hold the rules on input, and most of them reject SQL Null.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient


Public Class Appointment
   Inherits BRInteractionBase

#Region " Class Member Declarations "
   ''' <summary>
   ''' Every SqlTypes field starts at its structure's default value, which is Null. A procedure
   ''' called before the matching property is set therefore receives a database null for that
   ''' parameter.
   ''' </summary>
   Private _NoApp, _JamApp, _KdTipeVisit, _Norm, _Nama, _Marga, _KdSeks,
   _kdjmbayar, _kdinstansi, _Shift, _NoTelp, _NoHP, _KdDokter, _Keterangan, _LamaApp, _KdPoli, _Updater As SqlString
   ''' <summary>
   ''' _TglApp drives both the date lookups and the yyMMdd prefix of generated appointment numbers.
   ''' </summary>
   Private _TglApp, _TglLahir, _TglRegistrasi, _TglUpdate As SqlDateTime
   Private _UmurTahun, _UmurBulan, _UmurHari As SqlInt32
   Private _Batal, _Registrasi As SqlBoolean
   Private _noreg, _NoAntrian, _Target As SqlString
#End Region

#Region " Class Constructors "
   ''' <summary>
   ''' The parameterless constructor leaves ConnectionString to the base class or the caller, and it
   ''' must be set before any method opens _mainConnection.
   ''' </summary>
   Public Sub New()
       MyBase.New()
   End Sub

   ''' <summary>
   ''' Stores the connection string through the inherited ConnectionString property before any query
   ''' method opens _mainConnection.
   ''' </summary>
   Public Sub New(ByVal strConnectionString As String)
       MyBase.New()
       Me.ConnectionString = strConnectionString
   End Sub
#End Region

#Region "   Public Method "
   ''' <summary>
   ''' Sets the registration flag of the appointment keyed by _NoApp. There is no declared return
   ''' type, so it returns True boxed as Object on success and Nothing when the exception is caught.
   ''' </summary>
   Public Function Update_Reg()
       Dim objCmd As New SqlCommand
       With objCmd
           .CommandText = "dbo.[sprj_App_Update_Reg]"
           .CommandType = CommandType.StoredProcedure
           .Connection = _mainConnection

           Try
               .Parameters.Add(New SqlParameter("@noapp", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _NoApp))
               .Parameters.Add(New SqlParameter("@registrasi", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Registrasi))

               ' The connection opens only after all parameters are bound, so a failure while
               ' building parameters never leaves it open. Finally closes it on every path.
               _mainConnection.Open()
               .ExecuteNonQuery()

               Return True

           Catch objError As Exception
               ' The exception is published, not rethrown. Control falls out of the Try, and the
               ' function returns its default value instead of True.
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objCmd.Dispose()
           End Try
       End With
   End Function

   Public Overrides Function Update() As Boolean
       Dim objCmd As New SqlCommand

       With objCmd
           .CommandText = "dbo.[sprj_App_Update]"
           .CommandType = CommandType.StoredProcedure
           .Connection = _mainConnection
           Try
               .Parameters.Add(New SqlParameter("@noapp", SqlDbType.VarChar, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _NoApp))
               ' Uses the DateTime precision of 23 and scale of 3 with an 8-byte size. The same
               ' shape is repeated wherever @tglapp is bound.
               .Parameters.Add(New SqlParameter("@tglapp", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(23, Byte), CType(3, Byte), "", DataRowVersion.Proposed, _TglApp))
               .Parameters.Add(New SqlParameter("@jamapp", SqlDbType.Char, 5, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _JamApp))
               .Parameters.Add(New SqlParameter("@shift", SqlDbType.Char, 2, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Shift))
               .Parameters.Add(New SqlParameter("@kdtipevisit", SqlDbType.VarChar, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _KdTipeVisit))
               .Parameters.Add(New SqlParameter("@norm", SqlDbType.VarChar, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Norm))
               ' For VarChar input parameters, ADO.NET truncates the value to the declared Size. A
               ' Nama longer than 25 characters is cut to 25, and Keterangan is cut to 50.
               .Parameters.Add(New SqlParameter("@nama", SqlDbType.VarChar, 25, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Nama))
               .Parameters.Add(New SqlParameter("@marga", SqlDbType.VarChar, 25, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Marga))
               .Parameters.Add(New SqlParameter("@kdseks", SqlDbType.VarChar, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _KdSeks))
               .Parameters.Add(New SqlParameter("@tgllahir", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _TglLahir))
               ' For fixed-length types such as Int, the Size argument of 2 is ignored, so the
               ' full 32-bit age values are sent.
               .Parameters.Add(New SqlParameter("@umurtahun", SqlDbType.Int, 2, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _UmurTahun))
               .Parameters.Add(New SqlParameter("@umurbulan", SqlDbType.Int, 2, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _UmurBulan))
               .Parameters.Add(New SqlParameter("@umurhari", SqlDbType.Int, 2, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _UmurHari))
               .Parameters.Add(New SqlParameter("@notelepon", SqlDbType.VarChar, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _NoTelp))
               .Parameters.Add(New SqlParameter("@nohp", SqlDbType.VarChar, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _NoHP))
               .Parameters.Add(New SqlParameter("@kddokter", SqlDbType.VarChar, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _KdDokter))
               .Parameters.Add(New SqlParameter("@kdpoli", SqlDbType.VarChar, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _KdPoli))
               .Parameters.Add(New SqlParameter("@batal", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Batal))
               .Parameters.Add(New SqlParameter("@keterangan", SqlDbType.VarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Keterangan))
               .Parameters.Add(New SqlParameter("@lamaapp", SqlDbType.VarChar, 5, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _LamaApp))
               .Parameters.Add(New SqlParameter("@updater", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Updater))
               ' Updater, kdjmbayar and kdinstansi have setters that accept Null, so these three
               ' parameters may reach the procedure as database nulls.
               .Parameters.Add(New SqlParameter("@kdjmbayar", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdjmbayar))
               .Parameters.Add(New SqlParameter("@kdinstansi", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdinstansi))
               _mainConnection.Open()
               .ExecuteNonQuery()
               Return True
           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objCmd.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Changes only the cancellation flag for _NoApp, and _Batal carries the new value. The return
   ''' value is True or Nothing, as in Update_Reg.
   ''' </summary>
   Public Function Update_Batal_app()
       Dim objCmd As New SqlCommand
       With objCmd
           .CommandText = "dbo.[sprj_App_Update_Batal]"
           .CommandType = CommandType.StoredProcedure
           .Connection = _mainConnection

           Try
               ' The two-argument SqlParameter constructor infers the SQL type from the SqlString
               ' or SqlBoolean value, so no size is fixed and nothing is truncated on the client
               ' side.
               .Parameters.Add(New SqlParameter("@noapp", _NoApp))
               .Parameters.Add(New SqlParameter("@batal", _Batal))
               _mainConnection.Open()
               .ExecuteNonQuery()
               Return True
           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objCmd.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Like Update_Batal_app, but also sends _JamApp. The procedure therefore receives both the time
   ''' slot and the cancel flag for the appointment.
   ''' </summary>
   Public Function Update_Batal_app_withJam()
       Dim objCmd As New SqlCommand
       With objCmd
           .CommandText = "dbo.[sprj_App_Update_JamBatal]"
           .CommandType = CommandType.StoredProcedure
           .Connection = _mainConnection

           Try
               .Parameters.Add(New SqlParameter("@noapp", _NoApp))
               .Parameters.Add(New SqlParameter("@jamapp", _JamApp))
               .Parameters.Add(New SqlParameter("@batal", _Batal))
               _mainConnection.Open()
               .ExecuteNonQuery()
               Return True
           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objCmd.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Links an appointment to a record number. It sends _NoApp, _Norm and _Updater, and returns
   ''' True or Nothing.
   ''' </summary>
   Public Function UpdateNormApp()
       Dim objCmd As New SqlCommand

       With objCmd
           .CommandText = "dbo.[sprj_App_Update_NoRM]"
           .CommandType = CommandType.StoredProcedure
           .Connection = _mainConnection
           Try
               ' Here @noapp and @norm are bound as fixed-length Char(15), while Update binds them
               ' as VarChar. The procedure's own declarations decide how any padding compares.
               .Parameters.Add(New SqlParameter("@noapp", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _NoApp))
               .Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Norm))
               .Parameters.Add(New SqlParameter("@updater", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Updater))

               _mainConnection.Open()
               .ExecuteNonQuery()

               Return True

           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objCmd.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Removes the appointment keyed only by _NoApp and returns True, or False when the exception is
   ''' published.
   ''' </summary>
   Public Overrides Function Delete() As Boolean
       Dim objcmd As New SqlCommand

       With objcmd
           .CommandText = "dbo.[sprj_App_Delete]"
           .CommandType = CommandType.StoredProcedure
           .Connection = _mainConnection
           Try
               .Parameters.Add(New SqlParameter("@noapp", SqlDbType.VarChar, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _NoApp))
               _mainConnection.Open()
               .ExecuteNonQuery()
               Return True

           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objcmd.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Fills a table from the procedure for cancelled appointments, filtered by date, doctor, shift
   ''' and clinic code. On failure it returns Nothing, not an empty table.
   ''' </summary>
   Public Function SelectAppBatalByKdDokterNTglAppShift() As DataTable
       Dim objcmd As New SqlCommand
       With objcmd
           .CommandText = "dbo.[sprj_AppBatal_SelectByDokterTglShiftPoli]"
           .CommandType = CommandType.StoredProcedure
           Dim objTable As New DataTable("appointment")
           Dim objDA As New SqlDataAdapter(objcmd)
           .Connection = _mainConnection
           Try
               ' The SqlDataAdapter was created from this same command object, so parameters added
               ' after its construction are still used by Fill.
               .Parameters.Add(New SqlParameter("@tglapp", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(23, Byte), CType(3, Byte), "", DataRowVersion.Proposed, _TglApp))
               .Parameters.Add(New SqlParameter("@kddokter", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _KdDokter))
               .Parameters.Add(New SqlParameter("@shift", SqlDbType.Char, 2, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Shift))
               ' @kdpoli is the only filter here whose SQL type is inferred from the SqlString
               ' value rather than declared.
               .Parameters.Add(New SqlParameter("@kdpoli", _KdPoli))

               _mainConnection.Open()
               ' Fill would open a closed connection on its own and close it again. The connection
               ' was opened explicitly, so it stays open until Finally.
               objDA.Fill(objTable)

               Return objTable

           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objcmd.Dispose()
               objDA.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Looks up appointments for one date, doctor, clinic and time. All four parameters use the
   ''' Add(name, value) overload, which infers each type from the SqlTypes value.
   ''' </summary>
   Public Function SelectAppByTglDokterPoliJam() As DataTable
       Dim objcmd As New SqlCommand
       With objcmd
           .CommandText = "dbo.[sprj_App_SelectByTglDokterPoliJam]"
           .CommandType = CommandType.StoredProcedure
           Dim objTable As New DataTable("sprj_App_SelectByTglDokterPoliJam")
           Dim objDA As New SqlDataAdapter(objcmd)
           .Connection = _mainConnection
           Try
               .Parameters.Add("@tglapp", _TglApp)
               .Parameters.Add("@kddokter", _KdDokter)
               .Parameters.Add("@kdpoli", _KdPoli)
               .Parameters.Add("@JamApp", _JamApp)
               _mainConnection.Open()
               objDA.Fill(objTable)
               Return objTable
           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objcmd.Dispose()
               objDA.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Builds the next appointment number for _TglApp: six yyMMdd digits plus a four-digit sequence.
   ''' The sequence comes from the RCount value returned by the procedure for that date, plus one,
   ''' or 0001 when there is no value.
   ''' </summary>
   Public Function SelectAppNumber() As String
       Dim objcmd As New SqlCommand
       With objcmd
           .CommandText = "dbo.[sprj_App_SelectAppNo]"
           .CommandType = CommandType.StoredProcedure
           Dim nextSeq As Integer
           Dim strP As String
           Dim strAppNo As String
           Dim objTable As New DataTable("appointment")
           Dim objDA As New SqlDataAdapter(objcmd)
           .Connection = _mainConnection

           Try
               .Parameters.Add(New SqlParameter("@tglapp", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(23, Byte), CType(3, Byte), "", DataRowVersion.Proposed, _TglApp))
               _mainConnection.Open()
               objDA.Fill(objTable)

               ' Either no row or a blank RCount starts that day's sequence at 0001.
               If objTable.Rows.Count > 0 Then
                   ' ProcessNull.GetString is used before Trim and Len so that a database null in
                   ' RCount can go through the blank check.
                   If Len(Trim(ProcessNull.GetString(objTable.Rows(0).Item("RCount")))) = 0 Then
                       strAppNo = Format(_TglApp.Value, "yyMMdd") + "0001"
                   Else
                       ' Assumes RCount holds a full appointment number: characters 7 to 10, after
                       ' a six-character date part, are the sequence. An RCount shorter than ten
                       ' characters makes Substring throw, and the catch then returns Nothing.
                       strP = ProcessNull.GetString(objTable.Rows(0).Item("RCount")).Substring(6, 4)
                       ' For example, a sequence part of 0007 gives nextSeq 8. CInt throws on
                       ' non-numeric text, which also ends in the catch.
                       nextSeq = CInt(strP) + 1
                       ' The format "0###" pads to four digits, so 8 becomes 0008. At 9999 the
                       ' next value, 10000, prints all five digits and gives an eleven-character
                       ' number. The prefix always comes from _TglApp, never from RCount.
                       strAppNo = Format(_TglApp.Value, "yyMMdd") + Format(nextSeq, "0###")
                   End If
               Else
                   ' Reading _TglApp.Value throws when TglApp is still Null. This is the one way
                   ' the date itself can make the method fail.
                   strAppNo = Format(_TglApp.Value, "yyMMdd") + "0001"
               End If

               Return strAppNo
           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objcmd.Dispose()
               objDA.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Uses the same procedure as SelectAppNumber but returns the number RCount already holds, not
   ''' the next one, with the same yyMMdd date prefix.
   ''' </summary>
   Public Function SelectMaxAppNumber() As String
       Dim objcmd As New SqlCommand
       With objcmd
           .CommandText = "dbo.[sprj_App_SelectAppNo]"
           .CommandType = CommandType.StoredProcedure
           Dim strP As String
           Dim strAppNo As String
           Dim objTable As New DataTable("appointment")
           Dim objDA As New SqlDataAdapter(objcmd)
           .Connection = _mainConnection
           Try
               .Parameters.Add(New SqlParameter("@tglapp", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(23, Byte), CType(3, Byte), "", DataRowVersion.Proposed, _TglApp))
               _mainConnection.Open()
               objDA.Fill(objTable)

               ' A blank RCount gives 0001, the same as no row at all, as in SelectAppNumber.
               If objTable.Rows.Count > 0 AndAlso Len(Trim(ProcessNull.GetString(objTable.Rows(0).Item("RCount")))) > 0 Then
                   ' Same extraction as SelectAppNumber: characters 7 to 10 of RCount are read as
                   ' the sequence.
                   strP = ProcessNull.GetString(objTable.Rows(0).Item("RCount")).Substring(6, 4)
                   ' No increment here: a sequence part of 0007 is returned as the date prefix
                   ' plus 0007, padded by "0###" to four digits.
                   strAppNo = Format(_TglApp.Value, "yyMMdd") + Format(CInt(strP), "0###")
               Else
                   strAppNo = Format(_TglApp.Value, "yyMMdd") + "0001"
               End If

               Return strAppNo
           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objcmd.Dispose()
               objDA.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Returns any appointment that matches the record number, name, family name, doctor, date,
   ''' shift and clinic. Callers can test whether the table is empty before inserting a duplicate
   ''' booking.
   ''' </summary>
   Public Function SelectByIfExists() As DataTable
       Dim objcmd As New SqlCommand
       With objcmd
           .CommandText = "dbo.[sprj_Appointment_SelectIfExists]"
           .CommandType = CommandType.StoredProcedure
           ' The DataTable name only labels the result. It has no effect on which procedure runs.
           Dim objTable As New DataTable("sprj_Appointment_SelectIfExists")
           Dim objDA As New SqlDataAdapter(objcmd)
           .Connection = _mainConnection

           Try
               .Parameters.Add("@norm", _Norm)
               .Parameters.Add("@Nama", _Nama)
               .Parameters.Add("@Marga", _Marga)
               .Parameters.Add("@kddokter", _KdDokter)
               .Parameters.Add("@tglapp", _TglApp)
               .Parameters.Add("@shift", _Shift)
               .Parameters.Add("@kdpoli", _KdPoli)
               _mainConnection.Open()
               objDA.Fill(objTable)

               Return objTable
           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objcmd.Dispose()
               objDA.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Searches appointments by name, record number, phone and mobile number. All four are passed
   ''' whether or not they were set, so an unset field arrives as a database null.
   ''' </summary>
   Public Function SelectAppByNama() As DataTable
       Dim objcmd As New SqlCommand
       With objcmd
           .CommandText = "dbo.[sprj_App_SelectByNama]"
           .CommandType = CommandType.StoredProcedure
           Dim objTable As New DataTable("sprj_App_SelectByNama")
           Dim objDA As New SqlDataAdapter(objcmd)
           .Connection = _mainConnection

           Try
               .Parameters.Add(New SqlParameter("@Nama", _Nama))
               .Parameters.Add(New SqlParameter("@NoRM", _Norm))
               .Parameters.Add(New SqlParameter("@NoTelepon", _NoTelp))
               .Parameters.Add(New SqlParameter("@NoHP", _NoHP))
               _mainConnection.Open()
               objDA.Fill(objTable)

               Return objTable
           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objcmd.Dispose()
               objDA.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Overrides the base listing and takes no parameters, so none of the instance fields affect the
   ''' result.
   ''' </summary>
   Public Overrides Function SelectAll() As DataTable
       Dim objcmd As New SqlCommand
       With objcmd
           .CommandText = "dbo.[sprj_App_SelectAll]"
           .CommandType = CommandType.StoredProcedure
           Dim objTable As New DataTable("appointment")
           Dim objDA As New SqlDataAdapter(objcmd)
           .Connection = _mainConnection
           Try
               _mainConnection.Open()
               objDA.Fill(objTable)
               Return objTable
           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objcmd.Dispose()
               objDA.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Lists all appointments for one record number, which is bound as Char(15).
   ''' </summary>
   Public Function SelectAllAppointment() As DataTable
       Dim objcmd As New SqlCommand
       With objcmd
           .CommandText = "dbo.[sprj_GetAllAppointment]"
           .CommandType = CommandType.StoredProcedure
           Dim objTable As New DataTable("appointment")
           Dim objDA As New SqlDataAdapter(objcmd)
           .Connection = _mainConnection
           Try
               .Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _Norm))

               _mainConnection.Open()
               objDA.Fill(objTable)

               Return objTable
           Catch objError As Exception
               ExceptionManager.Publish(objError)
           Finally
               _mainConnection.Close()
               objcmd.Dispose()
               objDA.Dispose()
           End Try
       End With
   End Function

   ''' <summary>
   ''' Unlike the other select methods, this one returns objTable from the catch too. A failure
   ''' therefore yields an empty or partly filled table instead of Nothing.
   ''' </summary>
   Public Function SelectByTgl() As DataTable
       Dim objcmd As New SqlCommand
       With objcmd
           .CommandText = "dbo.[sprj_Appointment_SelectByTgl]"
           .CommandType = CommandType.StoredProcedure
           Dim objTable As New DataTable("rj_appointment")
           Dim objDA As New SqlDataAdapter(objcmd)
           .Connection = _mainConnection
           Try
               ' AddWithValue infers a DateTime parameter from the SqlDateTime value, and a Null
               ' TglApp is sent as a database null.
               .Parameters.AddWithValue("@tglApp", _TglApp)
               _mainConnection.Open()

               objDA.Fill(objTable)

               Return objTable
           Catch ex As Exception
               ExceptionManager.Publish(ex)
               Return objTable
           Finally
               _mainConnection.Close()
               objcmd.Dispose()
               objDA.Dispose()
           End Try
       End With
   End Function

#End Region

#Region " Class Property Declarations "
   ''' <summary>
   ''' The appointment number is the key used by every update, cancel, link and delete call.
   ''' </summary>
   Public Property NoApp() As SqlString
       Get
           Return Me._NoApp
       End Get
       Set(ByVal Value As SqlString)
           ' Setting SqlString.Null throws ArgumentOutOfRangeException, so a valid key can never
           ' be replaced by Null. It can only be Null when it has never been set.
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("NoApp", "NoApp can't be NULL")
           Else
               Me._NoApp = Value
           End If
       End Set
   End Property

   ''' <summary>
   ''' The booking date that Update, SelectAppNumber, SelectMaxAppNumber and every date lookup send.
   ''' </summary>
   Public Property TglApp() As SqlDateTime
       Get
           Return Me._TglApp
       End Get
       Set(ByVal Value As SqlDateTime)
           ' Unlike most setters, this one accepts Null. A Null date then makes SelectAppNumber
           ' and SelectMaxAppNumber throw when they read its Value.
           Me._TglApp = Value
       End Set
   End Property

   Public Property JamApp() As SqlString
       Get
           Return Me._JamApp
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("JamApp", "JamApp can't be NULL")
           Else
               Me._JamApp = Value
           End If
       End Set
   End Property

   ''' <summary>
   ''' Shift is sent as Char(2) by Update and by the cancelled-appointment lookup, so longer values
   ''' are truncated there.
   ''' </summary>
   Public Property Shift() As SqlString
       Get
           Return Me._Shift
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("shift", "shift can't be NULL")
           Else
               Me._Shift = Value
           End If
       End Set
   End Property

   Public Property KdTipeVisit() As SqlString
       Get
           Return Me._KdTipeVisit
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("KdTipeVisit", "KdTipeVisit can't be NULL")
           Else
               Me._KdTipeVisit = Value
           End If
       End Set
   End Property

   Public Property NoRM() As SqlString
       Get
           Return Me._Norm
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("NoRM", "NoRM can't be NULL")
           Else
               Me._Norm = Value
           End If
       End Set
   End Property

   Public Property Nama() As SqlString
       Get
           Return Me._Nama
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("Nama", "Nama can't be NULL")
           Else
               Me._Nama = Value
           End If
       End Set
   End Property

   Public Property Marga() As SqlString
       Get
           Return Me._Marga
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("Marga", "Marga can't be NULL")
           Else
               Me._Marga = Value
           End If
       End Set
   End Property

   Public Property KdSeks() As SqlString
       Get
           Return Me._KdSeks
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("KdSeks", "KdSeks can't be NULL")
           Else
               Me._KdSeks = Value
           End If
       End Set
   End Property

   Public Property TglLahir() As SqlDateTime
       Get
           Return Me._TglLahir
       End Get
       Set(ByVal Value As SqlDateTime)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("TglLahir", "TglLahir can't be NULL")
           Else
               Me._TglLahir = Value
           End If
       End Set
   End Property

   ''' <summary>
   ''' UmurTahun, UmurBulan and UmurHari are stored separately and sent as they are. Nothing in this
   ''' class derives them from TglLahir.
   ''' </summary>
   Public Property UmurTahun() As SqlInt32
       Get
           Return Me._UmurTahun
       End Get
       Set(ByVal Value As SqlInt32)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("UmurTahun", "UmurTahun can't be NULL")
           Else
               Me._UmurTahun = Value
           End If
       End Set
   End Property

   Public Property UmurBulan() As SqlInt32
       Get
           Return Me._UmurBulan
       End Get
       Set(ByVal Value As SqlInt32)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("UmurBulan", "UmurBulan can't be NULL")
           Else
               Me._UmurBulan = Value
           End If
       End Set
   End Property

   Public Property UmurHari() As SqlInt32
       Get
           Return Me._UmurHari
       End Get
       Set(ByVal Value As SqlInt32)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("UmurHari", "UmurHari can't be NULL")
           Else
               Me._UmurHari = Value
           End If
       End Set
   End Property

   Public Property NoTelp() As SqlString
       Get
           Return Me._NoTelp
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("NoTelp", "NoTelp can't be NULL")
           Else
               Me._NoTelp = Value
           End If
       End Set
   End Property

   Public Property NoHP() As SqlString
       Get
           Return Me._NoHP
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("NoHP", "NoHP can't be NULL")
           Else
               Me._NoHP = Value
           End If
       End Set
   End Property

   Public Property KdDokter() As SqlString
       Get
           Return Me._KdDokter
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("KdDokter", "KdDokter can't be NULL")
           Else
               Me._KdDokter = Value
           End If
       End Set
   End Property

   Public Property KdPoli() As SqlString
       Get
           Return Me._KdPoli
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("KdPoli", "KdPoli can't be NULL")
           Else
               Me._KdPoli = Value
           End If
       End Set
   End Property

   ''' <summary>
   ''' Batal is sent by Update and by both cancel methods. The setter refuses Null, so those calls
   ''' always send a definite true or false once it is set.
   ''' </summary>
   Public Property Batal() As SqlBoolean
       Get
           Return Me._Batal
       End Get
       Set(ByVal Value As SqlBoolean)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("Batal", "Batal can't be NULL")
           Else
               Me._Batal = Value
           End If
       End Set
   End Property

   Public Property Keterangan() As SqlString
       Get
           Return Me._Keterangan
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("Keterangan", "Keterangan can't be NULL")
           Else
               Me._Keterangan = Value
           End If
       End Set
   End Property

   ''' <summary>
   ''' Sent only by Update_Reg, together with _NoApp.
   ''' </summary>
   Public Property Registrasi() As SqlBoolean
       Get
           Return Me._Registrasi
       End Get
       Set(ByVal Value As SqlBoolean)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("Registrasi", "Registrasi can't be NULL")
           Else
               Me._Registrasi = Value
           End If
       End Set
   End Property

   Public Property TglRegistrasi() As SqlDateTime
       Get
           Return Me._TglRegistrasi
       End Get
       Set(ByVal Value As SqlDateTime)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("TglRegistrasi", "TglRegistrasi can't be NULL")
           Else
               Me._TglRegistrasi = Value
           End If
       End Set
   End Property

   ''' <summary>
   ''' The exception raised here names the parameter LamaAppointment, which differs from the
   ''' property name.
   ''' </summary>
   Public Property LamaApp() As SqlString
       Get
           Return Me._LamaApp
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("LamaAppointment", "LamaAppointment can't be NULL")
           Else
               Me._LamaApp = Value
           End If
       End Set
   End Property

   ''' <summary>
   ''' No Null check, so clearing Updater is allowed, and Update and UpdateNormApp then send a
   ''' database null.
   ''' </summary>
   Public Property Updater() As SqlString
       Get
           Return Me._Updater
       End Get
       Set(ByVal Value As SqlString)
           Me._Updater = Value
       End Set
   End Property

   ''' <summary>
   ''' kdjmbayar and kdinstansi accept any value, Null included, and are read only by Update.
   ''' </summary>
   Public Property kdjmbayar() As SqlString
       Get
           Return Me._kdjmbayar
       End Get
       Set(ByVal Value As SqlString)
           Me._kdjmbayar = Value
       End Set
   End Property

   Public Property kdinstansi() As SqlString
       Get
           Return Me._kdinstansi
       End Get
       Set(ByVal Value As SqlString)
           Me._kdinstansi = Value
       End Set
   End Property

   ''' <summary>
   ''' noreg, NoAntrian and Target reject Null like the other keyed fields. No method in this class
   ''' sends them to a procedure.
   ''' </summary>
   Public Property noreg() As SqlString
       Get
           Return Me._noreg
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("noreg", "noreg can't be NULL")
           Else
               Me._noreg = Value
           End If
       End Set
   End Property

   Public Property NoAntrian() As SqlString
       Get
           Return Me._NoAntrian
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("NoAntrian", "NoAntrian can't be NULL")
           Else
               Me._NoAntrian = Value
           End If
       End Set
   End Property

   Public Property Target() As SqlString
       Get
           Return Me._Target
       End Get
       Set(ByVal Value As SqlString)
           If Value.IsNull Then
               Throw New ArgumentOutOfRangeException("target", "target can't be NULL")
           Else
               Me._Target = Value
           End If
       End Set
   End Property

#End Region

End Class
