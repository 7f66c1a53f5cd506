' Represents one md_tindakan record as SqlTypes fields and moves it to and from SQL Server through
' the spmd_tindakan stored procedures. A caller fills the properties and then calls Insert, Update
' or Delete, sets Noreg before SelectByNoReg, or calls SelectAll for every row. Each method builds
' a new stored-procedure command on the shared _mainConnection, opens that connection only for its
' one call and closes it in Finally, so calls on one instance must not overlap. Exceptions raised
' inside each Try are passed to ExceptionManager.Publish and not rethrown, so the caller sees
' False or Nothing instead.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports DRAVANIX.SystemFrameWork

Public Class TindakkanMD
    Inherits BRInteractionBase

#Region "Constructor"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB runs the parameterless base constructor first, then this assigns ConnectionString; every
    ''' command below runs on _mainConnection rather than opening a connection of its own.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub
#End Region

#Region "Generated Properties"
    Private _counter As Data.SqlTypes.SqlDecimal
    ''' <summary>
    ''' Every field is a SqlTypes structure, whose default is the null state, so a property never
    ''' assigned reaches the procedure as a database NULL rather than as a missing parameter.
    ''' </summary>
    Private _noreg As Data.SqlTypes.SqlString
    Private _kdtindakan As Data.SqlTypes.SqlString
    Private _kdgoltindakan As Data.SqlTypes.SqlString
    Private _kdgolopr As Data.SqlTypes.SqlString
    Private _kdanestesi As Data.SqlTypes.SqlString
    ''' <summary>
    ''' SqlDateTime only holds values inside the SQL Server datetime range, so an out-of-range
    ''' DateTime fails when converted on assignment, before any call here; clock times travel
    ''' separately as strings.
    ''' </summary>
    Private _tglmulaiopr As Data.SqlTypes.SqlDateTime
    Private _tglakhiropr As Data.SqlTypes.SqlDateTime
    Private _jammulaiopr As Data.SqlTypes.SqlString
    Private _jamakhiropr As Data.SqlTypes.SqlString
    Private _kddokteropr As Data.SqlTypes.SqlString
    Private _kddokterans As Data.SqlTypes.SqlString
    Private _keterangan As Data.SqlTypes.SqlString
    Private _kdspesialisasi As Data.SqlTypes.SqlString
    Private _kdtempatopr As Data.SqlTypes.SqlString
    ''' <summary>
    ''' _usrinsert is sent only by Insert and _usrupdate only by Update.
    ''' </summary>
    Private _usrupdate As Data.SqlTypes.SqlString
    Private _usrinsert As Data.SqlTypes.SqlString
    Private _cito As Data.SqlTypes.SqlBoolean
    Private _tglupdate As Data.SqlTypes.SqlDateTime
    Private _tglinsert As Data.SqlTypes.SqlDateTime
#End Region

    ''' <summary>
    ''' Sends the record's fields and _usrinsert to spmd_tindakan_insert; the counter, _usrupdate
    ''' and both timestamp fields are not passed. Returns True as soon as ExecuteNonQuery finishes,
    ''' without looking at the affected row count.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "spmd_tindakan_insert"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            ' For a stored-procedure command SqlClient binds parameters by name, so the order of
            ' these Add calls does not matter, but each name must match the procedure's parameter
            ' exactly and each value's type decides the parameter type.
            cmd.Parameters.Add("@noreg", _noreg)
            cmd.Parameters.Add("@kdgoltindakan", _kdgoltindakan)
            cmd.Parameters.Add("@kdtindakan", _kdtindakan)
            cmd.Parameters.Add("@kdgolopr", _kdgolopr)
            cmd.Parameters.Add("@cito", _cito)
            cmd.Parameters.Add("@kdanestesi", _kdanestesi)
            cmd.Parameters.Add("@tglmulaiopr", _tglmulaiopr)
            cmd.Parameters.Add("@tglakhiropr", _tglakhiropr)
            cmd.Parameters.Add("@jammulaiopr", _jammulaiopr)
            cmd.Parameters.Add("@jamakhiropr", _jamakhiropr)
            cmd.Parameters.Add("@keterangan", _keterangan)
            cmd.Parameters.Add("@kddokteropr", _kddokteropr)
            cmd.Parameters.Add("@kddokterans", _kddokterans)
            cmd.Parameters.Add("@kdspesialisasi", _kdspesialisasi)
            cmd.Parameters.Add("@kdtempatopr", _kdtempatopr)


            cmd.Parameters.Add("@usrinsert", _usrinsert)

            ' Finally closes the connection on every path, and closing a SqlConnection that never
            ' opened does nothing, so the cleanup is also harmless when Open itself throws.
            ' Closing is what lets the next method call Open the same connection again.
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True

        Catch exp As Exception
            ' Control leaves the Catch, runs Finally and reaches End Function with no Return, so
            ' the function yields its default, False; callers must test the result, because the
            ' error is only published.
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    Public Overrides Function Update() As Boolean
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "spmd_tindakan_Update"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@noreg", _noreg)
            cmd.Parameters.Add("@kdgoltindakan", _kdgoltindakan)
            cmd.Parameters.Add("@kdtindakan", _kdtindakan)
            cmd.Parameters.Add("@kdgolopr", _kdgolopr)
            cmd.Parameters.Add("@cito", _cito)
            cmd.Parameters.Add("@kdanestesi", _kdanestesi)
            cmd.Parameters.Add("@tglmulaiopr", _tglmulaiopr)
            cmd.Parameters.Add("@tglakhiropr", _tglakhiropr)
            cmd.Parameters.Add("@jammulaiopr", _jammulaiopr)
            cmd.Parameters.Add("@jamakhiropr", _jamakhiropr)
            cmd.Parameters.Add("@keterangan", _keterangan)
            cmd.Parameters.Add("@kddokteropr", _kddokteropr)
            cmd.Parameters.Add("@kddokterans", _kddokterans)
            cmd.Parameters.Add("@kdspesialisasi", _kdspesialisasi)
            cmd.Parameters.Add("@kdtempatopr", _kdtempatopr)

            cmd.Parameters.Add("@usrupdate", _usrupdate)
            cmd.Parameters.Add("@counter", _counter)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True

        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Removes by _counter alone; all other fields are ignored. True or False follows the same
    ''' rules as Insert.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "spmd_tindakan_Delete"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@counter", _counter)
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows the procedure gives for _noreg in a DataTable named md_tindakan; no match
    ''' gives an empty table, while an exception gives Nothing. The adapter is built before cmd gets
    ''' its connection, which still works because the adapter keeps a reference to this same command
    ''' object.
    ''' </summary>
    Public Function SelectByNoReg() As DataTable
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "spmd_tindakan_SelectByNoReg"
        cmd.CommandType = CommandType.StoredProcedure

        Dim myData As New DataTable("md_tindakan")
        Dim sqlDA As New SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.Add("@noreg", _noreg)
            _mainConnection.Open()
            ' Fill opens and closes a closed connection by itself but leaves an already open one
            ' open, so the explicit Open and the Close in Finally control the connection here.
            sqlDA.Fill(myData)
            Return myData
        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlDA.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same steps as SelectByNoReg without parameters, returning every row the procedure yields, an
    ''' empty table when there are none, or Nothing on failure.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "spmd_tindakan_SelectAll"
        cmd.CommandType = CommandType.StoredProcedure

        Dim myData As New DataTable("md_tindakan")
        Dim sqlDA As New SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection
        Try
            _mainConnection.Open()
            sqlDA.Fill(myData)
            Return myData
        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlDA.Dispose()
        End Try
    End Function

#Region "retrieve data"
    ''' <summary>
    ''' Must hold the target row's key before Update or Delete.
    ''' </summary>
    Public Property Counter() As Data.SqlTypes.SqlDecimal
        Get
            Return _counter
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlDecimal)
            _counter = Value
        End Set
    End Property

    Public Property Noreg() As Data.SqlTypes.SqlString
        Get
            Return _noreg
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _noreg = Value
        End Set
    End Property

    Public Property KdTindakan() As Data.SqlTypes.SqlString
        Get
            Return _kdtindakan
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _kdtindakan = Value
        End Set
    End Property

    Public Property KdGolTindakan() As Data.SqlTypes.SqlString
        Get
            Return _kdgoltindakan
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _kdgoltindakan = Value
        End Set
    End Property

    Public Property KdGolOpr() As Data.SqlTypes.SqlString
        Get
            Return _kdgolopr
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _kdgolopr = Value
        End Set
    End Property

    Public Property Cito() As Data.SqlTypes.SqlBoolean
        Get
            Return _cito
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlBoolean)
            _cito = Value
        End Set
    End Property

    Public Property KdAnestesi() As Data.SqlTypes.SqlString
        Get
            Return _kdanestesi
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _kdanestesi = Value
        End Set
    End Property

    Public Property TglMulaiOperasi() As Data.SqlTypes.SqlDateTime
        Get
            Return _tglmulaiopr
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlDateTime)
            _tglmulaiopr = Value
        End Set
    End Property

    Public Property TglAkhirOperasi() As Data.SqlTypes.SqlDateTime
        Get
            Return _tglakhiropr
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlDateTime)
            _tglakhiropr = Value
        End Set
    End Property

    Public Property JamMulaiOpr() As Data.SqlTypes.SqlString
        Get
            Return _jammulaiopr
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _jammulaiopr = Value
        End Set
    End Property

    Public Property JamAkhirOpr() As Data.SqlTypes.SqlString
        Get
            Return _jamakhiropr
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _jamakhiropr = Value
        End Set
    End Property

    Public Property KdDokterOpr() As Data.SqlTypes.SqlString
        Get
            Return _kddokteropr
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _kddokteropr = Value
        End Set
    End Property

    Public Property KdDokterAns() As Data.SqlTypes.SqlString
        Get
            Return _kddokterans
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _kddokterans = Value
        End Set
    End Property

    Public Property Keterangan() As Data.SqlTypes.SqlString
        Get
            Return _keterangan
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _keterangan = Value
        End Set
    End Property

    Public Property KdSpesialisasi() As Data.SqlTypes.SqlString
        Get
            Return _kdspesialisasi
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _kdspesialisasi = Value
        End Set
    End Property


    Public Property KdTempatOpr() As Data.SqlTypes.SqlString
        Get
            Return _kdtempatopr
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _kdtempatopr = Value
        End Set
    End Property


    Public Property TglUpdate() As Data.SqlTypes.SqlDateTime
        Get
            Return _tglupdate
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlDateTime)
            _tglupdate = Value
        End Set
    End Property


    Public Property UsrUpdate() As Data.SqlTypes.SqlString
        Get
            Return _usrupdate
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _usrupdate = Value
        End Set
    End Property

    Public Property TglInsert() As Data.SqlTypes.SqlDateTime
        Get
            Return _tglinsert
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlDateTime)
            _tglinsert = Value
        End Set
    End Property


    Public Property UsrInsert() As Data.SqlTypes.SqlString
        Get
            Return _usrinsert
        End Get
        Set(ByVal Value As Data.SqlTypes.SqlString)
            _usrinsert = Value
        End Set
    End Property

#End Region

End Class
