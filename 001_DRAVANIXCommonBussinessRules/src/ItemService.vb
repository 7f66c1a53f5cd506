Imports System.Data.SqlClient
Imports DRAVANIX.SystemFrameWork

''' <summary>
''' Each instance holds one row's values in private fields. The callers set the properties before
''' Insert, Update or Delete, or they read the properties after SelectOne. Each data method opens
''' the shared _mainConnection and closes it in Finally. On any exception, the method passes the
''' exception to ExceptionManager.Publish and falls through. A Boolean method then returns False,
''' and a DataTable method returns Nothing.
''' </summary>
Public Class ItemService
    Inherits BRInteractionBase

#Region "Member Variables"
    ''' <summary>
    ''' _kdlayan is the only key that Delete and SelectOne send. SelectOne also overwrites it from
    ''' the returned row.
    ''' </summary>
    Private _kdlayan As String
    Private _kdgroup As String
    Private _nmlayan As String
    Private _kdjasa As String
    Private _kdkategori As String
    Private _kdlaporanrl1 As String
    Private _usrupdate As String
    ''' <summary>
    ''' _NmLayan2 is one of only two fields that SelectOne guards against DBNull. A null column
    ''' becomes String.Empty here.
    ''' </summary>
    Private _NmLayan2 As String
    Private _kdKelompokAktiva As String
    Private _cito As Boolean
    Private _penyulit As Boolean
    Private _layanvar As Boolean
    Private _layandiskon As Boolean
    Private _adm As Boolean
    Private _paket As Boolean
    Private _pasien As Boolean
    Private _aktif As Boolean
    Private _service As Boolean
    ''' <summary>
    ''' _usedokter is the other DBNull-guarded field. A null column loads as False.
    ''' </summary>
    Private _usedokter As Boolean
    Private _isperiksakeluar As Boolean
    Private _confirmasi As Boolean
    Private _transfer As Boolean
    Private _IsNotCharged As Boolean
    Private _IsVoucher As Boolean
    Private _IsDiscountGetVoucher As Boolean
    ''' <summary>
    ''' _discmember is held as Decimal, but SelectOne fills it through CDbl, which goes via Double.
    ''' </summary>
    Private _discmember As Decimal
    ''' <summary>
    ''' _tglupdate is filled only by SelectOne. Insert and Update do not send it, so setting the
    ''' tglupdate property does not reach the database.
    ''' </summary>
    Private _tglupdate As Date
    Private _kdGroupHasil As String
#End Region

#Region " Class Member Declarations "
    Public Sub New()
        ' // nothing for now.
    End Sub

    ''' <summary>
    ''' Only this constructor assigns ConnectionString. The parameterless one leaves the inherited
    ''' value untouched.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub
#End Region

#Region " IValueObject "
    ''' <summary>
    ''' Insert sends all 27 parameters to the insert procedure. It returns True as soon as
    ''' ExecuteNonQuery completes, without checking the rows affected. A String field never assigned
    ''' is Nothing, and AddWithValue stores Nothing as a null parameter Value. SqlClient does not
    ''' send such a parameter, so the procedure uses its default or reports the parameter as
    ''' missing.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[sprs_tarifpelayanan_insert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.AddWithValue("@kdgroup", _kdgroup)
            cmd.Parameters.AddWithValue("@kdlayan", _kdlayan)
            cmd.Parameters.AddWithValue("@nmlayan", _nmlayan)
            cmd.Parameters.AddWithValue("@nmlayan2", _NmLayan2)
            cmd.Parameters.AddWithValue("@cito", _cito)
            cmd.Parameters.AddWithValue("@penyulit", _penyulit)
            cmd.Parameters.AddWithValue("@layanvar", _layanvar)
            cmd.Parameters.AddWithValue("@layandiskon", _layandiskon)
            cmd.Parameters.AddWithValue("@adm", _adm)
            cmd.Parameters.AddWithValue("@service", _service)
            cmd.Parameters.AddWithValue("@discmember", _discmember)
            cmd.Parameters.AddWithValue("@kdjasa", _kdjasa)
            cmd.Parameters.AddWithValue("@kdkategori", _kdkategori)
            cmd.Parameters.AddWithValue("@kdlaporanrl1", _kdlaporanrl1)
            cmd.Parameters.AddWithValue("@paket", _paket)
            cmd.Parameters.AddWithValue("@pasien", _pasien)
            cmd.Parameters.AddWithValue("@aktif", _aktif)
            cmd.Parameters.AddWithValue("@usrupdate", _usrupdate)
            cmd.Parameters.AddWithValue("@usedokter", _usedokter)
            cmd.Parameters.AddWithValue("@isperiksakeluar", _isperiksakeluar)
            cmd.Parameters.AddWithValue("@confirmasi", _confirmasi)
            cmd.Parameters.AddWithValue("@transfer", _transfer)
            cmd.Parameters.AddWithValue("@IsNotCharged", _IsNotCharged)
            cmd.Parameters.AddWithValue("@IsVoucher", _IsVoucher)
            cmd.Parameters.AddWithValue("@IsDiscountGetVoucher", _IsDiscountGetVoucher)
            cmd.Parameters.AddWithValue("@kdKelompokAktiva", _kdKelompokAktiva)
            cmd.Parameters.AddWithValue("@kdGroupHasil", _kdGroupHasil)

            ' The connection opens only after every parameter has been added, so it stays open
            ' only for the execute call. Finally closes it even when Open or the execute throws.
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' The exception is published, not rethrown. Control then leaves the function without a
            ' Return, so the caller receives False.
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Update sends the same 27 parameters in the same order as Insert. Any column added to one
    ''' should be added to the other. True only means the procedure ran; an Update whose key matches
    ''' no row still returns True.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[sprs_tarifpelayanan_update]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.AddWithValue("@kdgroup", _kdgroup)
            cmd.Parameters.AddWithValue("@kdlayan", _kdlayan)
            cmd.Parameters.AddWithValue("@nmlayan", _nmlayan)
            cmd.Parameters.AddWithValue("@nmlayan2", _NmLayan2)
            cmd.Parameters.AddWithValue("@cito", _cito)
            cmd.Parameters.AddWithValue("@penyulit", _penyulit)
            cmd.Parameters.AddWithValue("@layanvar", _layanvar)
            cmd.Parameters.AddWithValue("@layandiskon", _layandiskon)
            cmd.Parameters.AddWithValue("@adm", _adm)
            cmd.Parameters.AddWithValue("@service", _service)
            cmd.Parameters.AddWithValue("@discmember", _discmember)
            cmd.Parameters.AddWithValue("@kdjasa", _kdjasa)
            cmd.Parameters.AddWithValue("@kdkategori", _kdkategori)
            cmd.Parameters.AddWithValue("@kdlaporanrl1", _kdlaporanrl1)
            cmd.Parameters.AddWithValue("@paket", _paket)
            cmd.Parameters.AddWithValue("@pasien", _pasien)
            cmd.Parameters.AddWithValue("@aktif", _aktif)
            cmd.Parameters.AddWithValue("@usrupdate", _usrupdate)
            cmd.Parameters.AddWithValue("@usedokter", _usedokter)
            cmd.Parameters.AddWithValue("@isperiksakeluar", _isperiksakeluar)
            cmd.Parameters.AddWithValue("@confirmasi", _confirmasi)
            cmd.Parameters.AddWithValue("@transfer", _transfer)
            cmd.Parameters.AddWithValue("@IsNotCharged", _IsNotCharged)
            cmd.Parameters.AddWithValue("@IsVoucher", _IsVoucher)
            cmd.Parameters.AddWithValue("@IsDiscountGetVoucher", _IsDiscountGetVoucher)
            cmd.Parameters.AddWithValue("@kdKelompokAktiva", _kdKelompokAktiva)
            cmd.Parameters.AddWithValue("@kdGroupHasil", _kdGroupHasil)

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

    Public Overrides Function Delete() As Boolean
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[sprs_tarifpelayanan_delete]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.AddWithValue("@kdlayan", _kdlayan)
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

    Public Overrides Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
        Dim myCommand As New SqlCommand
        Dim dap As SqlDataAdapter

        Select Case recStatus
            Case DRAVANIXRecStatus.CurrentRecord
                myCommand.CommandText = "dbo.[sprs_tarifpelayanan_selectone]"
            Case DRAVANIXRecStatus.NextRecord
                myCommand.CommandText = "dbo.[sprs_tarifpelayanan_selectonenext]"
            Case DRAVANIXRecStatus.PreviousRecord
                myCommand.CommandText = "dbo.[sprs_tarifpelayanan_selectoneprev]"
        End Select

        myCommand.CommandType = CommandType.StoredProcedure

        Dim myData As New DataTable("tarifpelayanan")
        ' The adapter is built before the Try, so it is always non-Nothing when Finally disposes
        ' it.
        dap = New SqlDataAdapter(myCommand)

        myCommand.Connection = _mainConnection

        Try
            ' The parameter is added after the adapter is created. The adapter shares the same
            ' command object, so Fill still sees it.
            myCommand.Parameters.AddWithValue("@kdlayan", _kdlayan)
            _mainConnection.Open()
            dap.Fill(myData)

            ' If no row comes back, every field keeps its previous value and the empty table is
            ' returned.
            If myData.Rows.Count > 0 Then
                ' These assignments rely on implicit conversion from Object. A DBNull in any
                ' unguarded column throws InvalidCastException partway through. The fields set
                ' before it keep their new values, and the method returns Nothing.
                _kdgroup = myData.Rows(0)("kdgroup")
                _kdlayan = myData.Rows(0)("kdlayan")
                _nmlayan = myData.Rows(0)("nmlayan")
                _cito = myData.Rows(0)("cito")
                _penyulit = myData.Rows(0)("penyulit")
                _layanvar = myData.Rows(0)("layanvar")
                _layandiskon = myData.Rows(0)("layandiskon")
                _adm = myData.Rows(0)("adm")
                _service = myData.Rows(0)("service")
                ' CDbl converts the column to Double, which is then widened back to Decimal for
                ' the field. For example, a stored 12.5 arrives as 12.5D.
                _discmember = CDbl(myData.Rows(0)("discmember"))
                _kdjasa = myData.Rows(0)("kdjasa")
                _kdkategori = myData.Rows(0)("kdkategori")
                _kdlaporanrl1 = myData.Rows(0)("kdlaporanrl1")
                _paket = myData.Rows(0)("paket")
                _pasien = myData.Rows(0)("pasien")
                _aktif = myData.Rows(0)("aktif")
                _confirmasi = myData.Rows(0)("confirmasi")
                _transfer = myData.Rows(0)("transfer")
                _IsNotCharged = myData.Rows(0)("IsNotCharged")
                _IsVoucher = myData.Rows(0)("IsVoucher")
                _IsDiscountGetVoucher = myData.Rows(0)("IsDiscountGetVoucher")
                _tglupdate = myData.Rows(0)("tglupdate")
                _usrupdate = myData.Rows(0)("usrupdate")
                _kdKelompokAktiva = myData.Rows(0)("kdKelompokAktiva")
                ' nmlayan2 is compared with DBNull.Value instead of being assigned directly. A
                ' direct assignment would throw on a null column.
                If myData.Rows(0)("nmlayan2") Is DBNull.Value Then
                    _NmLayan2 = String.Empty
                Else
                    _NmLayan2 = myData.Rows(0)("nmlayan2")
                End If

                If myData.Rows(0)("usedokter") Is DBNull.Value Then
                    _usedokter = False
                Else
                    _usedokter = myData.Rows(0)("usedokter")
                End If
                ' isperiksakeluar and kdGroupHasil have no DBNull check, unlike usedokter and
                ' nmlayan2 just above.
                _isperiksakeluar = myData.Rows(0)("isperiksakeluar")
                _kdGroupHasil = myData.Rows(0)("kdGroupHasil")
            End If

            ' The full table is returned as well as being loaded into the fields, so callers can
            ' read extra columns not mapped to properties.
            Return myData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            dap.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' SelectAll takes no parameters and leaves the fields unchanged. It only returns whatever rows
    ''' the procedure yields.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim myCommand As New SqlCommand
        Dim dap As SqlDataAdapter

        myCommand.CommandText = "dbo.[sprs_tarifpelayanan_selectall]"

        myCommand.CommandType = CommandType.StoredProcedure

        Dim myData As New DataTable("tarifpelayanan")
        dap = New SqlDataAdapter(myCommand)

        myCommand.Connection = _mainConnection

        Try
            _mainConnection.Open()
            dap.Fill(myData)
            Return myData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            dap.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' SelectAll_Aktif follows the same pattern as SelectAll but calls the procedure for active
    ''' rows, again sending no parameters.
    ''' </summary>
    Public Function SelectAll_Aktif() As DataTable
        Dim myCommand As New SqlCommand
        Dim dap As SqlDataAdapter

        myCommand.CommandText = "dbo.[sprs_tarifpelayanan_selectall_aktif]"

        myCommand.CommandType = CommandType.StoredProcedure

        Dim myData As New DataTable("tarifpelayanan")
        dap = New SqlDataAdapter(myCommand)

        myCommand.Connection = _mainConnection

        Try
            _mainConnection.Open()
            dap.Fill(myData)
            Return myData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            dap.Dispose()
        End Try
    End Function

    Public Function SelectAll_ByKdGroup() As DataTable
        Dim myCommand As New SqlCommand
        Dim dap As SqlDataAdapter

        myCommand.CommandText = "dbo.[sprs_tarifpelayanan_selectall_bykdgroup]"

        myCommand.CommandType = CommandType.StoredProcedure

        Dim myData As New DataTable("tarifpelayanan")
        dap = New SqlDataAdapter(myCommand)

        myCommand.Connection = _mainConnection

        Try
            myCommand.Parameters.AddWithValue("@kdgroup", _kdgroup)
            _mainConnection.Open()
            dap.Fill(myData)
            Return myData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            dap.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' SelectAll_ByCustomCondition builds the query as text rather than through a stored procedure.
    ''' The trimmed condition is appended verbatim after "WHERE", so the caller must pass a complete
    ''' predicate in SQL syntax. For example, "aktif = 1 " becomes "SELECT * FROM rs_tarifpelayanan
    ''' WHERE aktif = 1".
    ''' </summary>
    Public Function SelectAll_ByCustomCondition(ByVal _condition As String) As DataTable
        Dim myCommand As New SqlCommand
        Dim dap As SqlDataAdapter

        ' This line runs outside the Try. A Nothing condition makes Trim throw straight to the
        ' caller, and nothing is published. An empty or blank condition leaves a bare WHERE, so
        ' Fill fails and the method returns Nothing.
        myCommand.CommandText = "SELECT * FROM rs_tarifpelayanan WHERE " & _condition.Trim
        myCommand.CommandType = CommandType.Text

        ' This table name differs from the "tarifpelayanan" used by the other select methods. Code
        ' that looks tables up by name will see this difference.
        Dim myData As New DataTable("tarifpelayananByCustomCondition")
        dap = New SqlDataAdapter(myCommand)

        myCommand.Connection = _mainConnection

        Try
            _mainConnection.Open()
            dap.Fill(myData)
            Return myData
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            dap.Dispose()
        End Try
    End Function
#End Region

#Region " Class Property Declarations "
    ''' <summary>
    ''' The properties below are plain pass-throughs with no validation. Values set here reach the
    ''' database only when Insert, Update or Delete runs later.
    ''' </summary>
    Public Property kdgroup() As String
        Get
            Return _kdgroup
        End Get
        Set(ByVal Value As String)
            _kdgroup = Value
        End Set
    End Property

    ''' <summary>
    ''' kdlayan is the key for SelectOne and Delete, and SelectOne also rewrites it.
    ''' </summary>
    Public Property kdlayan() As String
        Get
            Return _kdlayan
        End Get
        Set(ByVal Value As String)
            _kdlayan = Value
        End Set
    End Property

    Public Property nmlayan() As String
        Get
            Return _nmlayan
        End Get
        Set(ByVal Value As String)
            _nmlayan = Value
        End Set
    End Property

    ''' <summary>
    ''' After SelectOne, nmlayan2 is never Nothing, because a null column becomes String.Empty.
    ''' </summary>
    Public Property nmlayan2() As String
        Get
            Return _NmLayan2
        End Get
        Set(ByVal Value As String)
            _NmLayan2 = Value
        End Set
    End Property

    Public Property cito() As Boolean
        Get
            Return _cito
        End Get
        Set(ByVal Value As Boolean)
            _cito = Value
        End Set
    End Property

    Public Property penyulit() As Boolean
        Get
            Return _penyulit
        End Get
        Set(ByVal Value As Boolean)
            _penyulit = Value
        End Set
    End Property

    Public Property layanvar() As Boolean
        Get
            Return _layanvar
        End Get
        Set(ByVal Value As Boolean)
            _layanvar = Value
        End Set
    End Property

    Public Property layandiskon() As Boolean
        Get
            Return _layandiskon
        End Get
        Set(ByVal Value As Boolean)
            _layandiskon = Value
        End Set
    End Property

    Public Property adm() As Boolean
        Get
            Return _adm
        End Get
        Set(ByVal Value As Boolean)
            _adm = Value
        End Set
    End Property

    Public Property service() As Boolean
        Get
            Return _service
        End Get
        Set(ByVal Value As Boolean)
            _service = Value
        End Set
    End Property

    ''' <summary>
    ''' discmember is sent as a Decimal parameter. The load path goes through Double, so very long
    ''' fractions may lose precision after a round trip.
    ''' </summary>
    Public Property discmember() As Decimal
        Get
            Return _discmember
        End Get
        Set(ByVal Value As Decimal)
            _discmember = Value
        End Set
    End Property

    Public Property kdjasa() As String
        Get
            Return _kdjasa
        End Get
        Set(ByVal Value As String)
            _kdjasa = Value
        End Set
    End Property

    Public Property kdkategori() As String
        Get
            Return _kdkategori
        End Get
        Set(ByVal Value As String)
            _kdkategori = Value
        End Set
    End Property

    Public Property kdlaporanrl1() As String
        Get
            Return _kdlaporanrl1
        End Get
        Set(ByVal Value As String)
            _kdlaporanrl1 = Value
        End Set
    End Property

    Public Property paket() As Boolean
        Get
            Return _paket
        End Get
        Set(ByVal Value As Boolean)
            _paket = Value
        End Set
    End Property

    Public Property pasien() As Boolean
        Get
            Return _pasien
        End Get
        Set(ByVal Value As Boolean)
            _pasien = Value
        End Set
    End Property

    Public Property aktif() As Boolean
        Get
            Return _aktif
        End Get
        Set(ByVal Value As Boolean)
            _aktif = Value
        End Set
    End Property

    ''' <summary>
    ''' tglupdate is populated only by SelectOne. Assigning it has no effect on what Insert or
    ''' Update write.
    ''' </summary>
    Public Property tglupdate() As Date
        Get
            Return _tglupdate
        End Get
        Set(ByVal Value As Date)
            _tglupdate = Value
        End Set
    End Property

    ''' <summary>
    ''' usrupdate is sent on Insert and Update, so callers should set it before either call.
    ''' </summary>
    Public Property usrupdate() As String
        Get
            Return _usrupdate
        End Get
        Set(ByVal Value As String)
            _usrupdate = Value
        End Set
    End Property

    ''' <summary>
    ''' usedokter reads as False after SelectOne whenever the column is null.
    ''' </summary>
    Public Property usedokter() As Boolean
        Get
            Return _usedokter
        End Get
        Set(ByVal Value As Boolean)
            _usedokter = Value
        End Set
    End Property

    Public Property isperiksakeluar() As Boolean
        Get
            Return _isperiksakeluar
        End Get
        Set(ByVal Value As Boolean)
            _isperiksakeluar = Value
        End Set
    End Property

    Public Property confirmasi() As Boolean
        Get
            Return _confirmasi
        End Get
        Set(ByVal Value As Boolean)
            _confirmasi = Value
        End Set
    End Property

    Public Property transfer() As Boolean
        Get
            Return _transfer
        End Get
        Set(ByVal Value As Boolean)
            _transfer = Value
        End Set
    End Property

    Public Property IsNotCharged() As Boolean
        Get
            Return _IsNotCharged
        End Get
        Set(ByVal Value As Boolean)
            _IsNotCharged = Value
        End Set
    End Property

    Public Property IsVoucher() As Boolean
        Get
            Return _IsVoucher
        End Get
        Set(ByVal Value As Boolean)
            _IsVoucher = Value
        End Set
    End Property

    Public Property IsDiscountGetVoucher() As Boolean
        Get
            Return _IsDiscountGetVoucher
        End Get
        Set(ByVal Value As Boolean)
            _IsDiscountGetVoucher = Value
        End Set
    End Property

    ''' <summary>
    ''' KdKelompokAktiva is the only property here whose name starts with a capital letter. Its
    ''' field is still _kdKelompokAktiva.
    ''' </summary>
    Public Property KdKelompokAktiva() As String
        Get
            Return _kdKelompokAktiva
        End Get
        Set(ByVal Value As String)
            _kdKelompokAktiva = Value
        End Set
    End Property

    ''' <summary>
    ''' kdGroupHasil is sent on Insert and Update, and SelectOne loads it without a DBNull check.
    ''' </summary>
    Public Property kdGroupHasil() As String
        Get
            Return _kdGroupHasil
        End Get
        Set(ByVal Value As String)
            _kdGroupHasil = Value
        End Set
    End Property
#End Region

End Class
