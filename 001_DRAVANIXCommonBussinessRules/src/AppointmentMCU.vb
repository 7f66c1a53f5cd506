' Wraps one medical check-up appointment header and its detail lines behind stored-procedure calls
' made on the base class's _mainConnection. Callers set the public properties, then call a method.
' Each method copies the private fields into parameters, opens the connection, runs one procedure,
' and closes the connection and disposes the command in Finally. SelectOne and SelectGetDateServer
' also write results back into the fields, so what they load feeds later calls such as Update,
' Insert or NewNoApp. Exceptions raised inside the Try blocks go to ExceptionManager.Publish and
' are not rethrown, so callers see False or Nothing instead.
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports DRAVANIX.Medinfras.Common

''' <summary>
''' All state lives in the fields below, so one instance describes one appointment and, at any
''' moment, one detail line. Reusing an instance for another appointment sends whatever stale values
''' the next procedure reads unless they are reset first.
''' </summary>
Public Class AppointmentMCU
    Inherits BRInteractionBase

    ''' <summary>
    ''' Key sent to every procedure except SelectAll, SelectGetDateServer and
    ''' SelectByNoRMNamaTglApp. NewNoApp produces a candidate value but never stores it here.
    ''' </summary>
    Private _NoApp As String
    ''' <summary>
    ''' Set by the caller or by SelectOne. SelectGetDateServer overwrites it with the server's date,
    ''' and NewNoApp reads it.
    ''' </summary>
    Private _TglApp As Date
    Private _NoRM As String
    Private _Nama As String
    Private _Marga As String
    Private _KdSeks As String
    Private _TglLahir As Date
    ''' <summary>
    ''' The three age parts are stored and sent exactly as given. Nothing here derives them from
    ''' _TglLahir, so the caller keeps them consistent with it.
    ''' </summary>
    Private _UmurTahun As Integer
    Private _UmurBulan As Integer
    Private _UmurHari As Integer
    Private _NoTelepon As String
    Private _NoHP As String
    Private _KdJmBayar As String
    Private _KdInstansi As String
    ''' <summary>
    ''' Sent with the full Insert and Update, and on its own by UpdateBatal; _IsRegistrasi is sent
    ''' the same way by UpdateIsRegistrasi.
    ''' </summary>
    Private _Batal As Boolean
    Private _IsRegistrasi As Boolean
    ''' <summary>
    ''' _UsrInsert is sent by Insert and InsertDt. _UsrUpdate is sent by Insert, Update,
    ''' UpdateBatal, UpdateIsRegistrasi and UpdateDt.
    ''' </summary>
    Private _UsrInsert As String
    Private _UsrUpdate As String
    ''' <summary>
    ''' Written only by SelectOne. These have no property and are never sent to a procedure.
    ''' </summary>
    Private _TglInsert As Date
    Private _TglUpdate As Date

    ''' <summary>
    ''' Identify and size one detail line; used only by the Dt methods and SelectByNoAppKdLayan.
    ''' </summary>
    Private _KdLayan As String
    Private _Qty As Integer

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Hands the connection string to the base class. Every database method here then goes through
    ''' the base's _mainConnection.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        MyBase.ConnectionString = strConnectionString
    End Sub

    Public Overrides Function Insert() As Boolean
        ' Starts False and becomes True only after the procedure returns, so any exception leaves
        ' the result False.
        Dim IsSuccess As Boolean
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_Appointment_Insert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            ' AddWithValue infers each SQL type from the .NET value. A string field left as
            ' Nothing yields a parameter with no value, which SQL Server treats as not supplied,
            ' so the procedure's default applies or the call fails and returns False.
            cmd.Parameters.AddWithValue("@NoApp", _NoApp)
            cmd.Parameters.AddWithValue("@TglApp", _TglApp)
            cmd.Parameters.AddWithValue("@NoRM", _NoRM)
            cmd.Parameters.AddWithValue("@Nama", _Nama)
            cmd.Parameters.AddWithValue("@Marga", _Marga)
            cmd.Parameters.AddWithValue("@KdSeks", _KdSeks)
            cmd.Parameters.AddWithValue("@NoTelepon", _NoTelepon)
            cmd.Parameters.AddWithValue("@NoHP", _NoHP)
            cmd.Parameters.AddWithValue("@TglLahir", _TglLahir)
            cmd.Parameters.AddWithValue("@UmurTahun", _UmurTahun)
            cmd.Parameters.AddWithValue("@UmurBulan", _UmurBulan)
            cmd.Parameters.AddWithValue("@UmurHari", _UmurHari)
            cmd.Parameters.AddWithValue("@KdJmBayar", _KdJmBayar)
            cmd.Parameters.AddWithValue("@KdInstansi", _KdInstansi)
            cmd.Parameters.AddWithValue("@Batal", _Batal)
            cmd.Parameters.AddWithValue("@IsRegistrasi", _IsRegistrasi)
            cmd.Parameters.AddWithValue("@UsrInsert", _UsrInsert)
            cmd.Parameters.AddWithValue("@UsrUpdate", _UsrUpdate)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            ' The row count from ExecuteNonQuery is ignored, so True means the procedure ran
            ' without an error, not that a row was written.
            IsSuccess = True
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            ' Runs on both success and failure, so the shared connection is closed again before
            ' the method returns and the next method can open it.
            _mainConnection.Close()
            cmd.Dispose()
        End Try
        Return IsSuccess
    End Function

    Public Overrides Function Update() As Boolean
        Dim IsSuccess As Boolean
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_Appointment_Update]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            ' Sends the same fields as Insert except _UsrInsert. The order differs from Insert,
            ' but stored-procedure parameters bind by name, so the order does not matter.
            cmd.Parameters.Add("@NoApp", _NoApp)
            cmd.Parameters.Add("@NoRM", _NoRM)
            cmd.Parameters.Add("@Nama", _Nama)
            cmd.Parameters.Add("@Marga", _Marga)
            cmd.Parameters.Add("@KdSeks", _KdSeks)
            cmd.Parameters.Add("@TglLahir", _TglLahir)
            cmd.Parameters.Add("@UmurTahun", _UmurTahun)
            cmd.Parameters.Add("@UmurBulan", _UmurBulan)
            cmd.Parameters.Add("@UmurHari", _UmurHari)
            cmd.Parameters.Add("@NoTelepon", _NoTelepon)
            cmd.Parameters.Add("@NoHP", _NoHP)
            cmd.Parameters.Add("@KdJmBayar", _KdJmBayar)
            cmd.Parameters.Add("@KdInstansi", _KdInstansi)
            cmd.Parameters.Add("@Batal", _Batal)
            cmd.Parameters.Add("@TglApp", _TglApp)
            cmd.Parameters.Add("@IsRegistrasi", _IsRegistrasi)
            cmd.Parameters.Add("@UsrUpdate", _UsrUpdate)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            IsSuccess = True
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
        Return IsSuccess
    End Function

    Public Overrides Function Delete() As Boolean
        Dim IsSuccess As Boolean
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_Appointment_Delete]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            ' Removes by key alone; every other field is ignored.
            cmd.Parameters.Add("@NoApp", _NoApp)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            IsSuccess = True
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
        Return IsSuccess
    End Function

    Public Overrides Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
        Dim cmd As New SqlCommand
        ' All three variants take the same @NoApp input, so the current NoApp acts as the
        ' navigation position for Next and Previous.
        Select Case recStatus
            Case DRAVANIXRecStatus.CurrentRecord
                cmd.CommandText = "spmcu_Appointment_SelectOne"
            Case DRAVANIXRecStatus.NextRecord
                cmd.CommandText = "spmcu_Appointment_SelectOneNext"
            Case DRAVANIXRecStatus.PreviousRecord
                cmd.CommandText = "spmcu_Appointment_SelectOnePrev"
        End Select

        cmd.CommandType = CommandType.StoredProcedure

        ' The table keeps this name whichever variant ran.
        Dim dt As New DataTable("spmcu_Appointment_SelectOne")
        Dim da As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@NoApp", _NoApp)

            _mainConnection.Open()
            da.Fill(dt)

            ' On an empty result the fields are left untouched. Asking for the next record past
            ' the end therefore keeps the current record's values while returning an empty table.
            If dt.Rows.Count > 0 Then
                ' Only the first row is copied. A DBNull in any column makes its CStr, CDate, CInt
                ' or CBool throw; that exception is published, the fields before that column are
                ' already overwritten, and the function returns Nothing.
                _NoApp = CStr(dt.Rows(0)("NoApp"))
                _TglApp = CDate(dt.Rows(0)("TglApp"))
                _NoRM = CStr(dt.Rows(0)("NoRM"))
                _Nama = CStr(dt.Rows(0)("Nama"))
                _Marga = CStr(dt.Rows(0)("Marga"))
                _KdSeks = CStr(dt.Rows(0)("KdSeks"))
                _TglLahir = CDate(dt.Rows(0)("TglLahir"))
                _UmurTahun = CInt(dt.Rows(0)("UmurTahun"))
                _UmurBulan = CInt(dt.Rows(0)("UmurBulan"))
                _UmurHari = CInt(dt.Rows(0)("UmurHari"))
                _NoTelepon = CStr(dt.Rows(0)("NoTelepon"))
                _NoHP = CStr(dt.Rows(0)("NoHP"))
                _KdJmBayar = CStr(dt.Rows(0)("KdJmBayar"))
                _KdInstansi = CStr(dt.Rows(0)("KdInstansi"))
                _Batal = CBool(dt.Rows(0)("Batal"))
                _IsRegistrasi = CBool(dt.Rows(0)("IsRegistrasi"))
                _UsrInsert = CStr(dt.Rows(0)("UsrInsert"))
                _UsrUpdate = CStr(dt.Rows(0)("UsrUpdate"))
                _TglInsert = CDate(dt.Rows(0)("TglInsert"))
                _TglUpdate = CDate(dt.Rows(0)("TglUpdate"))
            End If

            ' Finally still closes the connection and disposes the command and adapter before the
            ' table reaches the caller. The filled table itself stays usable after the adapter is
            ' disposed.
            Return dt
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Takes no parameters and leaves the fields untouched. A failure returns Nothing, as in
    ''' SelectOne.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_Appointment_SelectAll]"
        cmd.CommandType = CommandType.StoredProcedure

        Dim dt As New DataTable("spmcu_Appointment_SelectAll")
        Dim da As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Looks up registration rows by the current _NoApp without changing any field.
    ''' </summary>
    Public Function SelectRegistrasiByNoApp() As DataTable
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_Registrasi_SelectByNoApp]"
        cmd.CommandType = CommandType.StoredProcedure

        Dim dt As New DataTable("spmcu_Registrasi_SelectByNoApp")
        Dim da As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@NoApp", _NoApp)

            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Stamps _TglApp with the database server's clock. Calling it before NewNoApp or Insert makes
    ''' both use the server's date instead of the client's.
    ''' </summary>
    Public Overloads Function SelectGetDateServer() As DataTable
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[sp_SelectGetDateServer]"
        cmd.CommandType = CommandType.StoredProcedure

        Dim dt As New DataTable("mcu_GetDateServer")
        Dim da As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            _mainConnection.Open()
            da.Fill(dt)
            ' Reads the datenow column of the first row only. An empty result keeps the previous
            ' _TglApp.
            If dt.Rows.Count > 0 Then
                _TglApp = CDate(dt.Rows(0)("datenow"))
            End If
            Return dt
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    Public Function SelectByNoRMNamaTglApp() As DataTable
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_Appointment_SelectByNoRMNamaTglApp]"
        cmd.CommandType = CommandType.StoredProcedure

        Dim dt As New DataTable("spmcu_Appointment_SelectByNoRMNamaTglApp")
        Dim da As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            ' All three filters come from the fields, so _NoRM, _Nama and _TglApp must be set, or
            ' still hold earlier values, before calling.
            cmd.Parameters.Add("@NoRM", _NoRM)
            cmd.Parameters.Add("@Nama", _Nama)
            cmd.Parameters.Add("@TglApp", _TglApp)

            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Changes the cancellation flag and the updating user without resending the rest of the header
    ''' the way Update does.
    ''' </summary>
    Public Function UpdateBatal() As Boolean
        Dim IsSuccess As Boolean
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_Appointment_UpdateBatal]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@NoApp", _NoApp)
            cmd.Parameters.Add("@Batal", _Batal)
            cmd.Parameters.Add("@UsrUpdate", _UsrUpdate)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            IsSuccess = True
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
        Return IsSuccess
    End Function

    ''' <summary>
    ''' Same pattern as UpdateBatal, for the registration flag only.
    ''' </summary>
    Public Function UpdateIsRegistrasi() As Boolean
        Dim IsSuccess As Boolean
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_Appointment_UpdateIsRegistrasi]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@NoApp", _NoApp)
            cmd.Parameters.Add("@IsRegistrasi", _IsRegistrasi)
            cmd.Parameters.Add("@UsrUpdate", _UsrUpdate)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            IsSuccess = True
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
        Return IsSuccess
    End Function

    ''' <summary>
    ''' Writes one detail line per call. To add several services, set KdLayan and Qty and call again
    ''' for each line.
    ''' </summary>
    Public Function InsertDt() As Boolean
        Dim IsSuccess As Boolean
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_AppointmentDt_Insert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@NoApp", _NoApp)
            cmd.Parameters.Add("@KdLayan", _KdLayan)
            cmd.Parameters.Add("@Qty", _Qty)
            cmd.Parameters.Add("@UsrInsert", _UsrInsert)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            IsSuccess = True
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
        Return IsSuccess
    End Function

    ''' <summary>
    ''' The target line is chosen by _NoApp together with _KdLayan, the same pair DeleteDt and
    ''' SelectByNoAppKdLayan use.
    ''' </summary>
    Public Function UpdateDt() As Boolean
        Dim IsSuccess As Boolean
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_AppointmentDt_Update]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@NoApp", _NoApp)
            cmd.Parameters.Add("@KdLayan", _KdLayan)
            cmd.Parameters.Add("@Qty", _Qty)
            cmd.Parameters.Add("@UsrUpdate", _UsrUpdate)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            IsSuccess = True
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
        Return IsSuccess
    End Function

    ''' <summary>
    ''' Deletes a single detail line; _Qty is not sent.
    ''' </summary>
    Public Function DeleteDt() As Boolean
        Dim IsSuccess As Boolean
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_AppointmentDt_Delete]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@NoApp", _NoApp)
            cmd.Parameters.Add("@KdLayan", _KdLayan)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            IsSuccess = True
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
        Return IsSuccess
    End Function

    ''' <summary>
    ''' Runs the detail-line procedure, so it returns the service lines of the current appointment
    ''' rather than the header.
    ''' </summary>
    Public Function SelectByNoApp() As DataTable
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_AppointmentDt_SelectByNoApp]"
        cmd.CommandType = CommandType.StoredProcedure

        Dim dt As New DataTable("spmcu_AppointmentDt_SelectByNoApp")
        Dim da As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@NoApp", _NoApp)

            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Narrows SelectByNoApp to one service code. It is useful to check whether a line exists
    ''' before choosing InsertDt or UpdateDt.
    ''' </summary>
    Public Function SelectByNoAppKdLayan() As DataTable
        Dim cmd As New SqlCommand

        cmd.CommandText = "dbo.[spmcu_AppointmentDt_SelectByNoAppKdLayan]"
        cmd.CommandType = CommandType.StoredProcedure

        Dim dt As New DataTable("spmcu_AppointmentDt_SelectByNoAppKdLayan")
        Dim da As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@NoApp", _NoApp)
            cmd.Parameters.Add("@KdLayan", _KdLayan)

            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch exp As Exception
            Call ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Computed on every read and never cached, so each read calls the helper again. Assign the
    ''' result to NoApp before Insert, because nothing here does that.
    ''' </summary>
    Public ReadOnly Property NewNoApp() As String
        Get
            Dim No As String = ""
            Try
                ' The code "601" is passed as is. Casting to SqlDateTime throws when _TglApp is
                ' outside the range SqlDateTime accepts, as an unset Date is; the exception is
                ' published and an empty string is returned.
                No = Helper.GenerateTransactionNo(_mainConnection, "601", CType(_TglApp, SqlDateTime))
            Catch ex As Exception
                Call ExceptionManager.Publish(ex)
            End Try
            Return No
        End Get
    End Property

    Public Property NoApp() As String
        Get
            Return _NoApp
        End Get
        Set(ByVal value As String)
            _NoApp = value
        End Set
    End Property

    ''' <summary>
    ''' Read by NewNoApp and SelectByNoRMNamaTglApp, and also replaced by SelectGetDateServer and
    ''' SelectOne.
    ''' </summary>
    Public Property TglApp() As Date
        Get
            Return _TglApp
        End Get
        Set(ByVal value As Date)
            _TglApp = value
        End Set
    End Property

    Public Property NoRM() As String
        Get
            Return _NoRM
        End Get
        Set(ByVal value As String)
            _NoRM = value
        End Set
    End Property

    Public Property Nama() As String
        Get
            Return _Nama
        End Get
        Set(ByVal value As String)
            _Nama = value
        End Set
    End Property

    Public Property Marga() As String
        Get
            Return _Marga
        End Get
        Set(ByVal value As String)
            _Marga = value
        End Set
    End Property

    Public Property KdSeks() As String
        Get
            Return _KdSeks
        End Get
        Set(ByVal value As String)
            _KdSeks = value
        End Set
    End Property

    Public Property TglLahir() As Date
        Get
            Return _TglLahir
        End Get
        Set(ByVal value As Date)
            _TglLahir = value
        End Set
    End Property

    ''' <summary>
    ''' Together with UmurBulan and UmurHari, this is stored as given and not computed from
    ''' TglLahir.
    ''' </summary>
    Public Property UmurTahun() As Integer
        Get
            Return _UmurTahun
        End Get
        Set(ByVal value As Integer)
            _UmurTahun = value
        End Set
    End Property

    Public Property UmurBulan() As Integer
        Get
            Return _UmurBulan
        End Get
        Set(ByVal value As Integer)
            _UmurBulan = value
        End Set
    End Property

    Public Property UmurHari() As Integer
        Get
            Return _UmurHari
        End Get
        Set(ByVal value As Integer)
            _UmurHari = value
        End Set
    End Property

    Public Property NoTelepon() As String
        Get
            Return _NoTelepon
        End Get
        Set(ByVal value As String)
            _NoTelepon = value
        End Set
    End Property

    Public Property NoHP() As String
        Get
            Return _NoHP
        End Get
        Set(ByVal value As String)
            _NoHP = value
        End Set
    End Property

    Public Property KdJmBayar() As String
        Get
            Return _KdJmBayar
        End Get
        Set(ByVal value As String)
            _KdJmBayar = value
        End Set
    End Property

    Public Property KdInstansi() As String
        Get
            Return _KdInstansi
        End Get
        Set(ByVal value As String)
            _KdInstansi = value
        End Set
    End Property

    ''' <summary>
    ''' Set this before UpdateBatal, which sends it together with NoApp and UsrUpdate.
    ''' </summary>
    Public Property Batal() As Boolean
        Get
            Return _Batal
        End Get
        Set(ByVal value As Boolean)
            _Batal = value
        End Set
    End Property

    ''' <summary>
    ''' Set this before UpdateIsRegistrasi, which sends it together with NoApp and UsrUpdate.
    ''' </summary>
    Public Property IsRegistrasi() As Boolean
        Get
            Return _IsRegistrasi
        End Get
        Set(ByVal value As Boolean)
            _IsRegistrasi = value
        End Set
    End Property

    ''' <summary>
    ''' Only Insert and InsertDt read this; Update leaves the stored value alone.
    ''' </summary>
    Public Property UsrInsert() As String
        Get
            Return _UsrInsert
        End Get
        Set(ByVal value As String)
            _UsrInsert = value
        End Set
    End Property

    Public Property UsrUpdate() As String
        Get
            Return _UsrUpdate
        End Get
        Set(ByVal value As String)
            _UsrUpdate = value
        End Set
    End Property

    ''' <summary>
    ''' Selects the detail line for UpdateDt, DeleteDt and SelectByNoAppKdLayan, and names the new
    ''' line for InsertDt.
    ''' </summary>
    Public Property KdLayan() As String
        Get
            Return _KdLayan
        End Get
        Set(ByVal value As String)
            _KdLayan = value
        End Set
    End Property

    ''' <summary>
    ''' Sent only by InsertDt and UpdateDt; DeleteDt ignores it.
    ''' </summary>
    Public Property Qty() As Integer
        Get
            Return _Qty
        End Get
        Set(ByVal value As Integer)
            _Qty = value
        End Set
    End Property

End Class
