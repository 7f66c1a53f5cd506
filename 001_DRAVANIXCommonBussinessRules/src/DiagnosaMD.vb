''' <summary>
''' Reads and writes rows through the spmd_diagnosa_* stored procedures on SQL Server. A caller
''' fills the SqlTypes properties, then calls Insert, Update, Delete, SelectAll or SelectByNoReg.
''' Each call builds its own stored-procedure command on the inherited _mainConnection, opens the
''' connection only for that call, and closes it in Finally. Errors are passed to
''' ExceptionManager.Publish rather than rethrown, so callers see False from the write methods or
''' Nothing from the selects. Fields the caller never sets keep their default SqlTypes value, which
''' is Null, and that Null is sent as the parameter.
''' </summary>
Public Class DiagnosaMD
    Inherits BRInteractionBase

    ''' <summary>
    ''' Row key used only by Update and Delete. Insert never sets it from the database, so after
    ''' Insert it still holds whatever the caller assigned.
    ''' </summary>
    Private _counter As SqlTypes.SqlDecimal
    Private _noreg, _kdjnsdiagnosa, _kddiagnosa As SqlTypes.SqlString
    Private _kdmorf, _kddokter, _kasus, _kdDiagClausa As SqlTypes.SqlString
    Private _kasuslama As SqlTypes.SqlBoolean
    Private _legalitas As SqlTypes.SqlBoolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets the base class ConnectionString. The parameterless constructor leaves the caller to set
    ''' it before any data call.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Sends every field except _counter. Returns True once ExecuteNonQuery finishes; on any
    ''' exception it publishes the error and returns the Boolean default, False.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim oCommand As SqlClient.SqlCommand = _
        New SqlClient.SqlCommand

        oCommand.CommandText = "spmd_diagnosa_Insert"
        oCommand.CommandType = CommandType.StoredProcedure
        oCommand.Connection = _mainConnection

        Try
            oCommand.Parameters.Add("@noreg", _noreg)
            oCommand.Parameters.Add("@kdjndiag", _kdjnsdiagnosa)
            oCommand.Parameters.Add("@kddiagnosa", _kddiagnosa)
            oCommand.Parameters.Add("@kddiagkecelakaan", _kdDiagClausa)
            oCommand.Parameters.Add("@kdmorf", _kdmorf)
            oCommand.Parameters.Add("@kasuslama", _kasuslama)
            oCommand.Parameters.Add("@kddokter", _kddokter)
            oCommand.Parameters.Add("@legalitas", _legalitas)
            oCommand.Parameters.Add("@kasus", _kasus)
            ' Opening comes after the parameters are added, and Finally still calls Close if Open
            ' itself throws. Close on a SqlConnection that is not open has no effect.
            _mainConnection.Open()
            oCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oCommand.Dispose()
        End Try
    End Function

    Public Overrides Function Update() As Boolean
        Dim oCommand As SqlClient.SqlCommand = _
        New SqlClient.SqlCommand

        oCommand.CommandText = "spmd_diagnosa_Update"
        oCommand.CommandType = CommandType.StoredProcedure
        oCommand.Connection = _mainConnection

        Try
            oCommand.Parameters.Add("@kdjndiag", _kdjnsdiagnosa)
            oCommand.Parameters.Add("@kddiagnosa", _kddiagnosa)
            oCommand.Parameters.Add("@kddiagkecelakaan", _kdDiagClausa)
            oCommand.Parameters.Add("@kdmorf", _kdmorf)
            oCommand.Parameters.Add("@kasuslama", _kasuslama)
            oCommand.Parameters.Add("@kddokter", _kddokter)
            oCommand.Parameters.Add("@counter", _counter)
            oCommand.Parameters.Add("@legalitas", _legalitas)
            oCommand.Parameters.Add("@kasus", _kasus)
            _mainConnection.Open()
            oCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oCommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Only Counter matters here; every other property is ignored.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim oCommand As SqlClient.SqlCommand = _
        New SqlClient.SqlCommand

        oCommand.CommandText = "spmd_diagnosa_Delete"
        oCommand.CommandType = CommandType.StoredProcedure
        oCommand.Connection = _mainConnection

        Try
            oCommand.Parameters.Add("@counter", _counter)
            _mainConnection.Open()
            oCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oCommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows in a new table named md_diagnosa, or Nothing if the fill throws.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim oCommand As SqlClient.SqlCommand = _
        New SqlClient.SqlCommand

        oCommand.CommandText = "spmd_diagnosa_SelectAll"
        oCommand.CommandType = CommandType.StoredProcedure
        Dim oSqlTable As DataTable = _
        New DataTable("md_diagnosa")
        Dim oAdapter As SqlClient.SqlDataAdapter = _
        New SqlClient.SqlDataAdapter(oCommand)

        ' Assigning the connection after the adapter is built still works, because the adapter
        ' holds this same command object.
        oCommand.Connection = _mainConnection

        Try
            _mainConnection.Open()
            ' Fill finds the connection already open and leaves it open, so the Close in Finally
            ' is what releases it.
            oAdapter.Fill(oSqlTable)
            Return oSqlTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oCommand.Dispose()
            oAdapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Not an override, so it is reachable only through a DiagnosaMD reference. It reads rows
    ''' matching the current Noreg; a Null Noreg is passed as a Null parameter.
    ''' </summary>
    Public Function SelectByNoReg() As DataTable
        Dim oCommand As SqlClient.SqlCommand = _
        New SqlClient.SqlCommand

        oCommand.CommandText = "spmd_diagnosa_SelectByNoReg"
        oCommand.CommandType = CommandType.StoredProcedure
        Dim oSqlTable As DataTable = _
        New DataTable("md_diagnosa")
        Dim oAdapter As SqlClient.SqlDataAdapter = _
        New SqlClient.SqlDataAdapter(oCommand)

        oCommand.Connection = _mainConnection

        Try
            oCommand.Parameters.Add("@noreg", _noreg)
            _mainConnection.Open()
            oAdapter.Fill(oSqlTable)
            Return oSqlTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            oCommand.Dispose()
            oAdapter.Dispose()
        End Try
    End Function

    Public Property Counter() As SqlTypes.SqlDecimal
        Get
            Return _counter
        End Get
        Set(ByVal Value As SqlTypes.SqlDecimal)
            ' A Null key is rejected up front, so Update and Delete never send a Null @counter
            ' unless Counter was never assigned. For example, Counter = SqlDecimal.Null throws,
            ' while Counter = New SqlDecimal(5) is stored.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Counter", "Counter can't be NULL")
            End If
            _counter = Value
        End Set
    End Property

    Public Property ClausaKecelakaan As SqlTypes.SqlString
        Get
            Return _kdDiagClausa
        End Get
        Set(value As SqlTypes.SqlString)
            _kdDiagClausa = value
        End Set
    End Property

    Public Property Kasus As SqlTypes.SqlString
        Get
            Return _kasus
        End Get
        Set(value As SqlTypes.SqlString)
            _kasus = value
        End Set
    End Property

    Public Property Noreg() As SqlTypes.SqlString
        Get
            Return _noreg
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _noreg = Value
        End Set
    End Property

    Public Property KdMorf() As SqlTypes.SqlString
        Get
            Return _kdmorf
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _kdmorf = Value
        End Set
    End Property

    Public Property KdJnsDiagnosa() As SqlTypes.SqlString
        Get
            Return _kdjnsdiagnosa
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _kdjnsdiagnosa = Value
        End Set
    End Property


    Public Property KdDiagnosa() As SqlTypes.SqlString
        Get
            Return _kddiagnosa
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _kddiagnosa = Value
        End Set
    End Property

    Public Property Kasuslama() As SqlTypes.SqlBoolean
        Get
            Return _kasuslama
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            _kasuslama = Value
        End Set
    End Property

    Public Property Legalitas() As SqlTypes.SqlBoolean
        Get
            Return _legalitas
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            _legalitas = Value
        End Set
    End Property

    Public Property KdDokter() As SqlTypes.SqlString
        Get
            Return _kddokter
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _kddokter = Value
        End Set
    End Property

End Class
