' Maps one diagnosis record to stored procedures through SqlTypes fields that callers fill via the
' properties before calling a method. Insert and Update send the code, name, _penyakit, _urutmorb
' and _nodtd values. Delete sends only the code, the two TransDelete methods send only the
' counter, and both selects send the registration number. Every method opens the inherited
' connection, runs one stored procedure, then closes the connection and disposes the command in
' Finally, so each call stands alone with no transaction spanning calls. Any exception goes to
' ExceptionManager.Publish instead of rising, so callers see only False or Nothing.
#Region "Imports"
Imports System.Data
Imports System.Data.SqlClient
#End Region

''' <summary>
''' Values live in SqlTypes fields. The setters reject Null, but a field that was never assigned is
''' sent with whatever default it holds, so set every field a method reads before calling it.
''' </summary>
Public Class DiagnosaRI
    Inherits BRInteractionBase


#Region "Private Variables"
    Private _kddiagnosa As SqlTypes.SqlString
    ''' <summary>
    ''' Insert and Update send this as NVarChar with Size 225, so a longer name is cut to 225
    ''' characters.
    ''' </summary>
    Private _nmdiagnosa As SqlTypes.SqlString
    Private _nodtd As SqlTypes.SqlString
    Private _noreg As SqlTypes.SqlString
    Private _penyakit As SqlTypes.SqlBoolean
    ''' <summary>
    ''' Sent as SmallInt; SqlInt16 already limits it to -32768 through 32767.
    ''' </summary>
    Private _urutmorb As SqlTypes.SqlInt16
    ''' <summary>
    ''' Key for both TransDelete methods, declared as Decimal with precision 18 and scale 0. Unlike
    ''' the other fields, it has no Null check in its setter.
    ''' </summary>
    Private _counter As SqlTypes.SqlDecimal

#End Region

#Region "Constructor"
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns the inherited ConnectionString; the parameterless constructor leaves it to be set
    ''' later. The methods here use _mainConnection, which this class never creates itself.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

#End Region

#Region "Behaviours"

    ''' <summary>
    ''' Sends all five record fields to sprs_diagnosa_update. It returns True whenever
    ''' ExecuteNonQuery returns without throwing, because the affected-row count it returns is not
    ''' checked.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand
        cmdToExecute.CommandText = "sprs_diagnosa_update" 'Nama SP
        cmdToExecute.CommandType = System.Data.CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        ' Parameters are added inside Try, so a failure while building them is also published and
        ' returns False.
        Try
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kodediagnosa", System.Data.SqlDbType.Char, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _kddiagnosa))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@nmdiagnosa", System.Data.SqlDbType.NVarChar, 225, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _nmdiagnosa))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@penyakit", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _penyakit))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@urutmorb", System.Data.SqlDbType.SmallInt, 4, System.Data.ParameterDirection.Input, False, CType(4, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _urutmorb))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@nodtd", System.Data.SqlDbType.Char, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _nodtd))


            ' Open comes after parameter setup, so the connection is held only for this one call.
            ' Finally closes it even on failure, and Close on a connection that never opened does
            ' not throw.
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            IsSuccess = True
        Catch ex As Exception
            ' The exception is published and swallowed; IsSuccess keeps its initial False.
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
        Return IsSuccess
    End Function

    ''' <summary>
    ''' Same five parameters as Update, but against sprs_diagnosa_insert. Any error raised by the
    ''' procedure reaches the caller only as a False return after being published.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_diagnosa_insert" 'Nama SP
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kodediagnosa", System.Data.SqlDbType.Char, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _kddiagnosa))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@nmdiagnosa", System.Data.SqlDbType.NVarChar, 225, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _nmdiagnosa))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@penyakit", System.Data.SqlDbType.Bit, 1, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _penyakit))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@urutmorb", System.Data.SqlDbType.SmallInt, 4, System.Data.ParameterDirection.Input, False, CType(4, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _urutmorb))
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@nodtd", System.Data.SqlDbType.Char, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _nodtd))


            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            IsSuccess = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)

        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
        Return IsSuccess
    End Function

    Public Function TransDelete() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_diagnosa_delete" 'Nama SP
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@counter", System.Data.SqlDbType.Decimal, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _counter))

            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            IsSuccess = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
        Return IsSuccess
    End Function
    Public Function TransDelete_counter() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_diagnosa_delete" 'Nama SP
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@counter", System.Data.SqlDbType.Decimal, 9, System.Data.ParameterDirection.Input, False, CType(18, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _counter))

            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            IsSuccess = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
        Return IsSuccess
    End Function
    ''' <summary>
    ''' Reads only KdDiagnosa and sends it to sprs_diagnosa_deletebykode; the other fields may be
    ''' unset.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim IsSuccess As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_diagnosa_deletebykode" 'Nama SP
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@kodediagnosa", System.Data.SqlDbType.Char, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _kddiagnosa))
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            IsSuccess = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
        Return IsSuccess
    End Function

    Public Overrides Function SelectAll() As System.Data.DataTable
        Dim retval As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_diagnosa_SelectAll" 'Nama SP
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim dt As DataTable = New DataTable("diagnosa")
        ' The adapter keeps a reference to the command, so setting Connection on the next line
        ' still reaches Fill.
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            ' Size caps @noreg at 15 characters, the same as SelectByNoReg. A longer registration
            ' number is cut to 15 before it is sent.
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@noreg", System.Data.SqlDbType.Char, 15, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _noreg))
            ' Because the connection is opened before Fill, Fill leaves it open and Finally is
            ' what closes it. Without the explicit Open, Fill would open and close it itself.
            _mainConnection.Open()
            adapter.Fill(dt)
            retval = dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Follows the SelectAll pattern against spri_diagnosa_SelectByNoReg and returns a table named
    ''' ri_diagnosa. An empty table means the procedure returned no rows, while Nothing means an
    ''' error was published.
    ''' </summary>
    Public Function SelectByNoReg() As DataTable
        Dim retval As DataTable
        Dim cmdToExecute As SqlClient.SqlCommand = New SqlCommand()
        cmdToExecute.CommandText = "spri_diagnosa_SelectByNoReg" 'Nama SP
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim dt As DataTable = New DataTable("ri_diagnosa")
        Dim adapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlClient.SqlParameter("@noreg", System.Data.SqlDbType.Char, 15, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _noreg))
            _mainConnection.Open()
            adapter.Fill(dt)
            retval = dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapter.Dispose()
        End Try
        Return retval
    End Function
#End Region

#Region "Property Access"
    ''' <summary>
    ''' The only property without a Null check, so Counter can be set to Null.
    ''' </summary>
    Public Property Counter() As SqlTypes.SqlDecimal
        Get
            Return _counter
        End Get
        Set(ByVal Value As SqlTypes.SqlDecimal)
            _counter = Value

        End Set
    End Property

    Public Property KdDiagnosa() As SqlTypes.SqlString
        Get
            Return _kddiagnosa
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Rejects Null with an ArgumentOutOfRangeException that names the property and leaves
            ' the old value in place. The setters below follow the same rule.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException _
                   ("KdDiagnosa", "Kode Diagnosa Can't be Null")
            End If
            _kddiagnosa = Value
        End Set
    End Property
    Public Property NmDiagnosa() As SqlTypes.SqlString
        Get
            Return _nmdiagnosa
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException _
                   ("NmDiagnosa", "Nama Diagnosa Can't be Null")
            End If
            _nmdiagnosa = Value
        End Set
    End Property
    Public Property Penyakit() As SqlTypes.SqlBoolean
        Get
            Return _penyakit
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException _
                   ("Penyakit", "Penyakit Can't be Null")
            End If
            _penyakit = Value
        End Set
    End Property
    Public Property UrutMorb() As SqlTypes.SqlInt16
        Get
            Return _urutmorb
        End Get
        Set(ByVal Value As SqlTypes.SqlInt16)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException _
                   ("UrutMorb", "Urutan Morbiditas Can't be Null")
            End If
            _urutmorb = Value
        End Set
    End Property
    Public Property NoDTD() As SqlTypes.SqlString
        Get
            Return _nodtd
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException _
                   ("NoDTD", "No.DTD Can't be Null")
            End If
            _nodtd = Value
        End Set
    End Property
    Public Property Noreg() As SqlTypes.SqlString
        Get
            Return _noreg
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException _
                   ("noreg", "noreg Can't be Null")
            End If
            _noreg = Value
        End Set
    End Property
#End Region
End Class
