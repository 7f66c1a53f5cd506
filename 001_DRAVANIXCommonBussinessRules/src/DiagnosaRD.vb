' Stores and reads patient diagnosis rows through stored procedures. Callers set the typed
' properties, then call Insert, Update, Delete or one of the Select methods. Each method copies
' the fields it needs into SqlParameters, opens the shared _mainConnection, runs one procedure and
' closes the connection again. Counter ties the calls together: Insert receives it as an output
' parameter and stores it in _counter, and Update, Delete and SelectByCounter send it back as the
' key. No method passes a database error to its caller; failures are published through
' ExceptionManager and the method returns False or Nothing.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

''' <summary>
''' Overrides Insert, Update, Delete and SelectAll from BRInteractionBase; the other Select methods
''' are lookups added for this table.
''' </summary>
Public Class DiagnosaRD
    Inherits BRInteractionBase

#Region "Member Variables"
    ''' <summary>
    ''' Every field starts as the SqlTypes default, which is Null. A field that was never assigned
    ''' through its property is therefore sent to the procedures as Null.
    ''' </summary>
    Private _kasuslama As SqlBoolean
    Private _kdmorf As SqlString
    Private _noreg As SqlString
    Private _jndiagnosa As SqlString
    Private _kddiagnosa As SqlString
    Private _kddiagkecelakaan As SqlString
    Private _usrupdate As SqlString
    Private _usrinsert As SqlString
    Private _kddokter As SqlString
    Private _norm As SqlString
    Private _tglupdate As SqlDateTime
    Private _tglinsert As SqlDateTime
    Private _penyakit As SqlBoolean
    ''' <summary>
    ''' Holds the key the insert procedure returns. Update, Delete and SelectByCounter send it back
    ''' unchanged, so it must come from Insert or from the Counter property first.
    ''' </summary>
    Private _counter As SqlDecimal
#End Region

#Region "Class Property Declarations"
    ''' <summary>
    ''' Each setter rejects a Null value with ArgumentOutOfRangeException and keeps the old value.
    ''' Every property below follows the same rule, so a field cannot be set back to Null through
    ''' its property once it holds a value.
    ''' </summary>
    Public Property [Kasuslama]() As SqlBoolean
        Get
            Return _kasuslama
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kasuslama", "Kasuslama can't be NULL")
            Else
                _kasuslama = Value
            End If
        End Set
    End Property

    Public Property [Kdmorf]() As SqlString
        Get
            Return _kdmorf
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdmorf", "Kdmorf can't be NULL")
            Else
                _kdmorf = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Noreg is the filter for SelectByNoReg, SelectByNoRegNKdDiagnosa and
    ''' SelectByNoRegDiagnosaUtama, and Insert and Update send it as Char(15).
    ''' </summary>
    Public Property [Noreg]() As SqlString
        Get
            Return _noreg
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Noreg", "Noreg can't be NULL")
            Else
                _noreg = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Norm, not Noreg, is the key SelectForKasusLama filters on, together with Kddiagnosa.
    ''' </summary>
    Public Property [Norm]() As SqlString
        Get
            Return _norm
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Norm", "Norm can't be NULL")
            Else
                _norm = Value
            End If
        End Set
    End Property

    Public Property [Jndiagnosa]() As SqlString
        Get
            Return _jndiagnosa
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jndiagnosa", "Jndiagnosa can't be NULL")
            Else
                _jndiagnosa = Value
            End If
        End Set
    End Property

    Public Property [Kddiagnosa]() As SqlString
        Get
            Return _kddiagnosa
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kddiagnosa", "Kddiag can't be NULL")
            Else
                _kddiagnosa = Value
            End If
        End Set
    End Property

    Public Property [KddiagKecelakaan]() As SqlString
        Get
            Return _kddiagkecelakaan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kddiagkecelakaan", "Kddiagkecelakaan can't be NULL")
            Else
                _kddiagkecelakaan = Value
            End If
        End Set
    End Property

    Public Property [Kddokter]() As SqlString
        Get
            Return _kddokter
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kddokter", "Kddokter can't be NULL")
            Else
                _kddokter = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only Update sends this value; Insert sends Usrinsert in the same parameter slot instead.
    ''' </summary>
    Public Property [Usrupdate]() As SqlString
        Get
            Return _usrupdate
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Usrupdate", "Usrupdate can't be NULL")
            Else
                _usrupdate = Value
            End If
        End Set
    End Property

    Public Property [Usrinsert]() As SqlString
        Get
            Return _usrinsert
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Usrinsert", "Usrinsert can't be NULL")
            Else
                _usrinsert = Value
            End If
        End Set
    End Property

    Public Property [Tglupdate]() As SqlDateTime
        Get
            Return _tglupdate
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglupdate", "Tglupdate can't be NULL")
            Else
                _tglupdate = Value
            End If
        End Set
    End Property

    Public Property [Tglinsert]() As SqlDateTime
        Get
            Return _tglinsert
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglinsert", "Tglinsert can't be NULL")
            Else
                _tglinsert = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Counter directly lets Update, Delete or SelectByCounter target an existing row
    ''' without first calling Insert on this instance.
    ''' </summary>
    Public Property [Counter]() As SqlDecimal
        Get
            Return _counter
        End Get
        Set(ByVal Value As SqlDecimal)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Counter", "Counter can't be NULL")
            Else
                _counter = Value
            End If
        End Set
    End Property

    Public Property [Penyakit]() As SqlBoolean
        Get
            Return _penyakit
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Penyakit", "Penyakit Can't be Null")
            Else
                _penyakit = Value
            End If
        End Set
    End Property

#End Region

#Region "Class Construction"
    ''' <summary>
    ''' This form assigns no connection string here.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Stores the string in the inherited ConnectionString before any data method uses
    ''' _mainConnection.
    ''' </summary>
    Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub
#End Region

#Region "Class Methods"

    ''' <summary>
    ''' Runs sprd_diagPasien_insert with ten parameters and returns True only when ExecuteNonQuery
    ''' completes. On any exception it publishes the error and falls through to the Function's
    ''' default result, False.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim myCommand As New SqlCommand
        myCommand.CommandText = "sprd_diagPasien_insert"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = _mainConnection

        Try
            ' @counter is the only Output parameter here. It starts with whatever _counter holds,
            ' which is Null on a fresh instance. Precision 18 and scale 0 limit it to whole
            ' numbers of up to 18 digits.
            myCommand.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Output, False, 18, 0, "", DataRowVersion.Proposed, _counter))
            myCommand.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            myCommand.Parameters.Add(New SqlParameter("@jndiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jndiagnosa))
            myCommand.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            myCommand.Parameters.Add(New SqlParameter("@kddiagkecelakaan", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagkecelakaan))
            myCommand.Parameters.Add(New SqlParameter("@kdmorf", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdmorf))
            myCommand.Parameters.Add(New SqlParameter("@kasuslama", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kasuslama))
            myCommand.Parameters.Add(New SqlParameter("@kddokter", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddokter))
            myCommand.Parameters.Add(New SqlParameter("@usrinsert", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _usrinsert))
            myCommand.Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _norm))

            ' The connection opens only after every parameter is built, so an error while adding
            ' parameters happens before any database work. Finally closes the connection on every
            ' path.
            _mainConnection.Open()
            myCommand.ExecuteNonQuery()

            ' Reading the output value back gives this instance its key for later Update, Delete
            ' or SelectByCounter calls. The assignment from Object compiles only because Option
            ' Strict is Off.
            _counter = myCommand.Parameters("@counter").Value

            Return True

        Catch ex As Exception
            ' The exception is published and then swallowed, so callers must check for a False
            ' result rather than catch an exception.
            ExceptionManager.Publish(ex)
        Finally
            ' Opening in Try and closing here keeps the shared connection closed between calls. A
            ' call made while the connection is already open would fail in Open, and that error
            ' would be published.
            _mainConnection.Close()
            myCommand.Dispose()
        End Try
    End Function

    Public Overrides Function Update() As Boolean
        Dim myCommand As New SqlCommand
        myCommand.CommandText = "sprd_diagpasien_update"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = _mainConnection

        Try
            ' Counter is sent as it stands. If it was never set, it goes to the procedure as Null,
            ' and the procedure decides what that matches.
            myCommand.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))
            myCommand.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            myCommand.Parameters.Add(New SqlParameter("@jndiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jndiagnosa))
            myCommand.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            myCommand.Parameters.Add(New SqlParameter("@kddiagkecelakaan", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagkecelakaan))
            myCommand.Parameters.Add(New SqlParameter("@kdmorf", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdmorf))
            myCommand.Parameters.Add(New SqlParameter("@kasuslama", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kasuslama))
            myCommand.Parameters.Add(New SqlParameter("@kddokter", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddokter))
            myCommand.Parameters.Add(New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _usrupdate))
            myCommand.Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _norm))

            _mainConnection.Open()
            myCommand.ExecuteNonQuery()

            ' True means the procedure ran without error, not that any row matched @counter,
            ' because the row count from ExecuteNonQuery is discarded.
            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        Dim myCommand As New SqlCommand
        myCommand.CommandText = "sprd_diagpasien_delete"
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Connection = _mainConnection

        Try
            myCommand.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))

            _mainConnection.Open()
            myCommand.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns every row the procedure yields in a new DataTable named rd_diagpasien. On error it
    ''' returns Nothing, so callers must test for Nothing before reading Rows.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim myCommand As New SqlCommand
        myCommand.CommandText = "sprd_diagpasien_selectAll"
        myCommand.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("rd_diagpasien")
        Dim myAdapter As New SqlDataAdapter(myCommand)
        ' The adapter was built from myCommand before the connection was assigned. This still
        ' works because the adapter holds the same command object, not a copy of its settings.
        myCommand.Connection = _mainConnection

        Try
            ' Fill would open and then close a closed connection on its own. Because the
            ' connection is opened here, Fill leaves it open, which is why Finally must close it.
            _mainConnection.Open()
            myAdapter.Fill(myData)
            Return myData

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            myAdapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by _counter, so call it after Insert or after setting Counter. Its result
    ''' table and its Nothing-on-error behaviour match SelectAll.
    ''' </summary>
    Public Function SelectByCounter() As DataTable
        Dim myCommand As New SqlCommand
        myCommand.CommandText = "sprd_diagpasien_SelectByCounter"
        myCommand.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("rd_diagpasien")
        Dim myAdapter As New SqlDataAdapter(myCommand)
        myCommand.Connection = _mainConnection

        Try
            myCommand.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))

            _mainConnection.Open()
            myAdapter.Fill(myData)
            Return myData

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            myAdapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sends only Noreg, so every diagnosis row the procedure links to that registration comes back
    ''' in one table.
    ''' </summary>
    Public Function SelectByNoReg() As DataTable
        Dim myCommand As New SqlCommand
        myCommand.CommandText = "sprd_diagpasien_SelectByNoReg"
        myCommand.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("rd_diagpasien")
        Dim myAdapter As New SqlDataAdapter(myCommand)
        myCommand.Connection = _mainConnection

        Try
            myCommand.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))

            _mainConnection.Open()
            myAdapter.Fill(myData)
            Return myData

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            myAdapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Combines Noreg and Kddiagnosa. The procedure name lists the two keys in the opposite order
    ''' from the method name, so search for the procedure name when tracing it in the database.
    ''' </summary>
    Public Function SelectByNoRegNKdDiagnosa() As DataTable
        Dim myCommand As New SqlCommand
        myCommand.CommandText = "sprd_diagpasien_SelectByKdDiagnosaNNoReg"
        myCommand.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("rd_diagpasien")
        Dim myAdapter As New SqlDataAdapter(myCommand)
        myCommand.Connection = _mainConnection

        Try
            myCommand.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            myCommand.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))

            _mainConnection.Open()
            myAdapter.Fill(myData)
            Return myData

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            myAdapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sends only Noreg; any narrowing to a main diagnosis happens inside the procedure, not
    ''' through a field of this class.
    ''' </summary>
    Public Function SelectByNoRegDiagnosaUtama() As DataTable
        Dim myCommand As New SqlCommand
        myCommand.CommandText = "sprd_diagpasien_SelectByNoRegDiagnosaUtama"
        myCommand.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("rd_diagpasien")
        Dim myAdapter As New SqlDataAdapter(myCommand)
        myCommand.Connection = _mainConnection

        Try
            myCommand.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))

            _mainConnection.Open()
            myAdapter.Fill(myData)
            Return myData

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            myAdapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Keyed by Norm and Kddiagnosa rather than Noreg. Both fields must be set first, or they go to
    ''' the procedure as Null and the table comes back from whatever the procedure does with Null.
    ''' </summary>
    Public Function SelectForKasusLama() As DataTable
        Dim myCommand As New SqlCommand
        myCommand.CommandText = "sprd_selectfor_KasusLama"
        myCommand.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("rd_diagpasien")
        Dim myAdapter As New SqlDataAdapter(myCommand)
        myCommand.Connection = _mainConnection

        Try
            myCommand.Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _norm))
            myCommand.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))

            _mainConnection.Open()
            myAdapter.Fill(myData)
            Return myData

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            myCommand.Dispose()
            myAdapter.Dispose()
        End Try
    End Function


#End Region

End Class
