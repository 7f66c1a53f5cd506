' Moves one row of integer counts and its string keys between properties and stored procedures.
' Callers set pri_bulan, pri_tahun, pri_Nomor, pri_kdrptrl and the eleven SqlInt32 counts, then
' call Insert or Update, which send all fifteen values. Delete needs only pri_bulan, pri_tahun and
' pri_kdrptrl. The three readers need only pri_bulan and pri_tahun. Each method opens the
' inherited _mainConnection, runs one command and closes it in Finally. Exceptions are published
' and not rethrown, so a failed write returns False and a failed read returns Nothing.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Public Class LapRL1
    Inherits BRInteractionBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' These string fields are sent with fixed sizes: pri_bulan and pri_tahun as Char(4), pri_Nomor
    ''' as VarChar(5) and pri_kdrptrl as VarChar(10). SqlParameter.Size cuts a longer value to that
    ''' length when it is sent.
    ''' </summary>
    Private _pri_bulan, _pri_tahun, _pri_Nomor, _pri_kdrptrl, _kdTypeRl As SqlString
    ''' <summary>
    ''' Insert and Update send each of these counts as an Int parameter; Delete and the three
    ''' readers send none of them.
    ''' </summary>
    Private _pri_awal, _pri_masuk, _pri_keluarhdp, _pri_keluarmatiK48, _pri_keluarmatiL48, _pri_lamarawat, _pri_kelasutama, _pri_kelas1, _pri_kelas2, _pri_kelas3, _pri_nonkelas As SqlInt32
#End Region
#Region " Class Property Declarations "

    Public Property pri_bulan() As SqlString
        Get
            Return (_pri_bulan)
        End Get
        Set(ByVal Value As SqlString)
            ' Only SqlString.Null is refused; an empty string passes this check and is sent as it
            ' is.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_bulan", "pri_bulan can't be empty")
            Else
                _pri_bulan = Value
            End If
        End Set
    End Property
    Public Property pri_tahun() As SqlString
        Get
            Return (_pri_tahun)
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_tahun", "pri_tahun can't be empty")
            Else
                _pri_tahun = Value
            End If
        End Set
    End Property
    Public Property kdtyperl() As SqlString
        Get
            Return (_kdTypeRl)
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdtyperl", "kdtyperl can't be empty")
            Else
                _kdTypeRl = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Only Insert and Update send pri_Nomor; Delete and the readers leave it out.
    ''' </summary>
    Public Property pri_Nomor() As SqlString
        Get
            Return (_pri_Nomor)
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_Nomor", "pri_Nomor can't be empty")
            Else
                _pri_Nomor = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' pri_kdrptrl is part of what Delete sends, so it must be set to the code of the row to
    ''' remove.
    ''' </summary>
    Public Property pri_kdrptrl() As SqlString
        Get
            Return (_pri_kdrptrl)
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_kdrptrl", "pri_kdrptrl can't be empty")
            Else
                _pri_kdrptrl = Value
            End If
        End Set
    End Property
    Public Property pri_awal() As SqlInt32
        Get
            Return (_pri_awal)
        End Get
        Set(ByVal Value As SqlInt32)
            ' The counts refuse only Null; zero and negative numbers are accepted unchanged.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_awal", "pri_awal can't be empty")
            Else
                _pri_awal = Value
            End If
        End Set
    End Property
    Public Property pri_masuk() As SqlInt32
        Get
            Return (_pri_masuk)
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_masuk", "pri_masuk can't be empty")
            Else
                _pri_masuk = Value
            End If
        End Set
    End Property
    Public Property pri_keluarhdp() As SqlInt32
        Get
            Return (_pri_keluarhdp)
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_keluarhdp", "pri_keluarhdp can't be empty")
            Else
                _pri_keluarhdp = Value
            End If
        End Set
    End Property
    Public Property pri_keluarmatiK48() As SqlInt32
        Get
            Return (_pri_keluarmatiK48)
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_keluarmatiK48", "pri_keluarmatiK48 can't be empty")
            Else
                _pri_keluarmatiK48 = Value
            End If
        End Set
    End Property
    Public Property pri_keluarmatiL48() As SqlInt32
        Get
            Return (_pri_keluarmatiL48)
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_keluarmatiL48", "pri_keluarmatiL48 can't be empty")
            Else
                _pri_keluarmatiL48 = Value
            End If
        End Set
    End Property
    Public Property pri_lamarawat() As SqlInt32
        Get
            Return (_pri_lamarawat)
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_lamarawat", "pri_lamarawat can't be empty")
            Else
                _pri_lamarawat = Value
            End If
        End Set
    End Property
    Public Property pri_kelasutama() As SqlInt32
        Get
            Return (_pri_kelasutama)
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_kelasutama", "pri_kelasutama can't be empty")
            Else
                _pri_kelasutama = Value
            End If
        End Set
    End Property
    Public Property pri_kelas1() As SqlInt32
        Get
            Return (_pri_kelas1)
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_kelas1", "pri_kelas1 can't be empty")
            Else
                _pri_kelas1 = Value
            End If
        End Set
    End Property
    Public Property pri_kelas2() As SqlInt32
        Get
            Return (_pri_kelas2)
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_kelas2", "pri_kelas2 can't be empty")
            Else
                _pri_kelas2 = Value
            End If
        End Set
    End Property
    Public Property pri_kelas3() As SqlInt32
        Get
            Return (_pri_kelas3)
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_kelas3", "pri_kelas3 can't be empty")
            Else
                _pri_kelas3 = Value
            End If
        End Set
    End Property
    Public Property pri_nonkelas() As SqlInt32
        Get
            Return (_pri_nonkelas)
        End Get
        Set(ByVal Value As SqlInt32)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("pri_nonkelas", "pri_nonkelas can't be empty")
            Else
                _pri_nonkelas = Value
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB calls the parameterless base constructor implicitly before this line sets the inherited
    ''' ConnectionString.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub
#End Region

    ' Insert method 
    Public Overrides Function Insert() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_RptrlPelayananri_Insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        ' The command is bound to the shared _mainConnection, so the calls on one instance must
        ' not overlap, because each one opens and closes that same connection.
        cmdToExecute.Connection = _mainConnection
        Try
            ' The full SqlParameter constructor takes, in order: name, type, size, Input
            ' direction, not nullable, precision, scale, empty source column, Proposed row
            ' version, then the value. The source column and the row version only matter when an
            ' adapter drives the command. For example, a value "202401" sent as Char(4) arrives as
            ' "2024".
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_bulan", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_bulan))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_tahun", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_tahun))
            ' With VarChar(5), a seven-character number such as "1234567" is sent as "12345", so
            ' the stored key may differ from the property.
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_Nomor", SqlDbType.VarChar, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_Nomor))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kdrptrl", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_kdrptrl))
            ' Int with size 4, precision 10 and scale 0 describes a plain 32-bit integer; the
            ' SqlInt32 value is passed straight through.
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_awal", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_awal))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_masuk", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_masuk))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_keluarhdp", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_keluarhdp))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_keluarmatiK48", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_keluarmatiK48))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_keluarmatiL48", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_keluarmatiL48))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_lamarawat", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_lamarawat))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kelasutama", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_kelasutama))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kelas1", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_kelas1))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kelas2", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_kelas2))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kelas3", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_kelas3))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_nonkelas", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_nonkelas))
            ' The connection is opened only after all the parameters are built. Finally closes it
            ' whether ExecuteNonQuery succeeds or throws.
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            ' True means only that the procedure ran without raising an error. The row count from
            ' ExecuteNonQuery is ignored.
            Return True
        Catch ex As Exception
            ' The exception is published and swallowed. Control leaves the function without a
            ' Return, so the caller receives False.
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ' Update method() 
    Public Overrides Function Update() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        ' Update sends the same fifteen parameters in the same order as Insert. Which of them pick
        ' the row to change is decided inside the procedure.
        cmdToExecute.CommandText = "RS_RPTRLPELAYANANRI_Update"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_bulan", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_bulan))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_tahun", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_tahun))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_Nomor", SqlDbType.VarChar, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_Nomor))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kdrptrl", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_kdrptrl))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_awal", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_awal))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_masuk", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_masuk))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_keluarhdp", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_keluarhdp))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_keluarmatiK48", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_keluarmatiK48))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_keluarmatiL48", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_keluarmatiL48))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_lamarawat", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_lamarawat))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kelasutama", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_kelasutama))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kelas1", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_kelas1))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kelas2", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_kelas2))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kelas3", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_kelas3))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_nonkelas", SqlDbType.Int, 4, ParameterDirection.Input, False, 10, 0, "", DataRowVersion.Proposed, _pri_nonkelas))
            _mainConnection.Open()
            ' The affected-row count is discarded, so an update that matches no row still leads to
            ' the Return True below.
            cmdToExecute.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ' Delete method() 
    Public Overrides Function Delete() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        ' Delete sends only pri_bulan, pri_tahun and pri_kdrptrl, so pri_Nomor and the eleven
        ' counts need not be set before calling.
        cmdToExecute.CommandText = "dbo.[RS_RPTRLPELAYANANRI_Delete]"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_bulan", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_bulan))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_tahun", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_tahun))
            cmdToExecute.Parameters.Add(New SqlParameter("@spri_kdrptrl", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_kdrptrl))
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ' Select All method
    Public Overrides Function SelectAll() As DataTable
        ' SelectAll overrides the base reader but still filters: pri_bulan and pri_tahun are read
        ' at call time, so set both first. The result table is named RS_RPTRLPELAYANANRI.
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_rptrlpelayananri_SelectAll"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim toReturn As New DataTable("RS_RPTRLPELAYANANRI")
        Dim adapter As New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            ' These parameter names must match the reader procedure's own names, @bulan and
            ' @sYear, which differ from the @spri_ names the writers use.
            cmdToExecute.Parameters.Add(New SqlParameter("@bulan", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_bulan))
            cmdToExecute.Parameters.Add(New SqlParameter("@sYear", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_tahun))
            _mainConnection.Open()
            ' The connection is already open, so Fill leaves it open, and the Finally block closes
            ' it.
            adapter.Fill(toReturn)
            Return toReturn
        Catch ex As Exception
            ' On failure the exception is published and the function ends without a Return, so the
            ' caller gets Nothing and should check for it before reading rows.
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            ' The adapter is disposed together with the command, since it was built around that
            ' command.
            adapter.Dispose()
        End Try
    End Function

    ' Select All method RL1
    Public Function SelectAll_RL1() As DataTable
        ' SelectAll_RL1 sends the same two inputs and uses the same result table name as
        ' SelectAll, but calls a separate procedure, so the rows returned can differ between the
        ' two.
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_RptrlPalayananri_SelectAllByMonth"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim toReturn As New DataTable("RS_RPTRLPELAYANANRI")
        Dim adapter As New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            ' Only pri_bulan and pri_tahun are passed; every other property is ignored by this
            ' reader.
            cmdToExecute.Parameters.Add(New SqlParameter("@bulan", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_bulan))
            cmdToExecute.Parameters.Add(New SqlParameter("@sYear", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_tahun))
            _mainConnection.Open()
            adapter.Fill(toReturn)
            Return toReturn
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
    End Function


    Public Function Select_MasterRptRLByKode() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_rptmasterrl_SelectByKode"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim toReturn As New DataTable("rs_master_rpt_rl")
        Dim adapter As New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@bulan", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_bulan))
            cmdToExecute.Parameters.Add(New SqlParameter("@sYear", SqlDbType.Char, 4, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _pri_tahun))
            _mainConnection.Open()
            ' Fill appends rows to the new, empty table, so each call returns a fresh table
            ' holding only this query's rows.
            adapter.Fill(toReturn)
            Return toReturn
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            ' Finally closes the connection and frees the command and adapter even after a
            ' failure. A later call can then reopen the same _mainConnection.
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
    End Function

End Class
