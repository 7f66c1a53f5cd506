' Wraps SQL Server stored procedures that insert, update, delete and query patient diagnosis rows.
' One instance works as a parameter holder: callers set its properties, then call a method, which
' copies the backing fields into a new SqlCommand on the shared _mainConnection. The three insert
' variants call different procedure families (sprd_, spri_, sprj_), and each sends a different
' subset of fields, so which properties matter depends on the method called. Insert copies the
' procedure's @counter output into Counter, and Update, Delete and DeleteByCounter use Counter as
' the row key, so Counter must come from Insert or be assigned before those calls. Each database
' method opens the connection, runs one command and closes it in Finally; exceptions go to
' ExceptionManager.Publish instead of propagating, so write methods report failure as False and
' select methods as Nothing.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

#Region " Custome Using "
Imports DRAVANIX.SystemFrameWork
#End Region

''' <summary>
''' Insert, Update, Delete and SelectAll override members of BRInteractionBase; the remaining
''' methods are specific to this class and must be called through this type.
''' </summary>
Public Class DiagnosaPasien
    Inherits BRInteractionBase
#Region " Class Member Declarations "

    Private _counter As Decimal
    ''' <summary>
    ''' A SqlString field that was never assigned stays SqlString.Null and is sent to the procedures
    ''' as a database NULL; the property setters block null only when something is assigned.
    ''' </summary>
    Private _norm, _noreg, _nobukti, _kdjnsdiagnosa, _kddiagnosa, _kdmorf, _kddokter, _kasus, _kdDiagClausa As SqlString
    ''' <summary>
    ''' _kasuslama is sent by all three inserts and by Update, while _legalitas reaches only Insert
    ''' and Update.
    ''' </summary>
    Private _kasuslama, _legalitas As SqlBoolean
    ''' <summary>
    ''' _jndiagnosa is passed only by InsertRD and InsertRI; the sprj_ methods take the kind of
    ''' diagnosis from _kdjnsdiagnosa instead, so setting one does not affect the other family.
    ''' </summary>
    Private _jndiagnosa, _kdClausaKecelakaan As SqlString
    ''' <summary>
    ''' Sent by the three insert methods only; Update does not pass it.
    ''' </summary>
    Private _usrinsert As SqlString
    Private _kddiagkecelakaan As SqlString


#End Region

#Region " Constructors "

    Public Sub New()
        ' // Nothing for now
    End Sub

    ''' <summary>
    ''' Only records the connection string; no connection is opened until one of the database
    ''' methods runs.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

#End Region

#Region "SPRD_ "

    ''' <summary>
    ''' Runs sprd_diagPasien_insert with noreg, jndiagnosa, kddiagnosa, kddiagkecelakaan, kdmorf,
    ''' kasuslama, kddokter, usrinsert and norm; returns True only when ExecuteNonQuery finishes
    ''' without an exception.
    ''' </summary>
    Public Function InsertRD() As Boolean
        Dim oReturnValue As Boolean = False

        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprd_diagPasien_insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            ' The positional SqlParameter arguments are size, direction, isNullable, precision,
            ' scale, source column, row version and value; @counter is declared as an output of
            ' precision 18 and scale 0 and starts with the current _counter.
            cmdToExecute.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Output, False, 18, 0, "", DataRowVersion.Proposed, _counter))
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            cmdToExecute.Parameters.Add(New SqlParameter("@jndiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jndiagnosa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagkecelakaan", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagkecelakaan))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdmorf", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdmorf))
            cmdToExecute.Parameters.Add(New SqlParameter("@kasuslama", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kasuslama))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddokter", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddokter))
            cmdToExecute.Parameters.Add(New SqlParameter("@usrinsert", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _usrinsert))
            cmdToExecute.Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _norm))

            ' Opening an already open connection throws, so a second call on this instance cannot
            ' overlap a running one; such an exception is caught below and the method returns
            ' False.
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()

            oReturnValue = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            ' Closing in Finally, on success or failure, returns the connection to the closed
            ' state that the next method's Open expects.
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try

        Return oReturnValue
    End Function

#End Region


#Region "SPRI_ "

    Public Function InsertRI() As Boolean
        Dim oReturnValue As Boolean = False

        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_diagnosa_insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            ' Declared Input with the same precision and scale as the output forms elsewhere; the
            ' value sent is whatever Counter holds at call time.
            cmdToExecute.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            cmdToExecute.Parameters.Add(New SqlParameter("@jndiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jndiagnosa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdmorf", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdmorf))
            cmdToExecute.Parameters.Add(New SqlParameter("@kasuslama", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kasuslama))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddokter", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddokter))
            cmdToExecute.Parameters.Add(New SqlParameter("@kasus", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kasus))
            cmdToExecute.Parameters.Add(New SqlParameter("@usrinsert", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _usrinsert))
            ' Accident code comes from _kdDiagClausa, set through ClausaKecelakaan, not from
            ' Kddiagkecelakaan.
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagkecelakaan", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdDiagClausa))

            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()

            oReturnValue = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try

        Return oReturnValue
    End Function

#End Region

#Region "SPRJ_ "

    Public Overrides Function Insert() As Boolean
        Dim oReturnValue As Boolean = False

        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprj_DiagPsn_Insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _norm))
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            cmdToExecute.Parameters.Add(New SqlParameter("@nobukti", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _nobukti))
            ' The kind of diagnosis goes out as @kdjndiag from Kdjnsdiagnosa, while Update sends
            ' the same field as @kdjnsdiagnosa.
            cmdToExecute.Parameters.Add(New SqlParameter("@kdjndiag", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdjnsdiagnosa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagkecelakaan", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdDiagClausa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdmorf", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdmorf))
            cmdToExecute.Parameters.Add(New SqlParameter("@kasuslama", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kasuslama))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddokter", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddokter))
            ' Output and nullable: whatever _counter held on entry is only a starting value,
            ' replaced by the procedure's result below.
            cmdToExecute.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Output, True, 18, 0, "", DataRowVersion.Proposed, _counter))
            cmdToExecute.Parameters.Add(New SqlParameter("@legalitas", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _legalitas))
            cmdToExecute.Parameters.Add(New SqlParameter("@kasus", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kasus))
            cmdToExecute.Parameters.Add(New SqlParameter("@usrinsert", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _usrinsert))

            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()

            ' Output values can be read only after ExecuteNonQuery returns. If the procedure
            ' leaves @counter NULL, CDec of DBNull throws, the exception is published and the
            ' method returns False even though the procedure has already run.
            _counter = CDec(cmdToExecute.Parameters("@counter").Value)

            oReturnValue = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try

        Return oReturnValue
    End Function

    Public Overrides Function Update() As Boolean
        Dim oReturnValue As Boolean = False

        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprj_diagpsn_update"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdjnsdiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdjnsdiagnosa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagkecelakaan", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdDiagClausa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdmorf", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdmorf))
            cmdToExecute.Parameters.Add(New SqlParameter("@kasuslama", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kasuslama))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddokter", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddokter))
            cmdToExecute.Parameters.Add(New SqlParameter("@legalitas", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _legalitas))
            cmdToExecute.Parameters.Add(New SqlParameter("@kasus", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kasus))

            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()

            oReturnValue = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try

        Return oReturnValue
    End Function

    ''' <summary>
    ''' Deletes the row whose key is Counter via sprj_diagpsn_deletebycounter; if Counter was never
    ''' set or filled by Insert, 0 is sent.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim oReturnValue As Boolean = False

        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprj_diagpsn_deletebycounter"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))

            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()

            oReturnValue = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try

        Return oReturnValue
    End Function
    Public Function DeleteByCounter() As Boolean
        Dim oReturnValue As Boolean = False

        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprj_DiagPsn_DeleteByCounter"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _counter))

            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()

            oReturnValue = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try

        Return oReturnValue
    End Function
    ''' <summary>
    ''' Deletes by the combination of Noreg, NoBukti, Kdjnsdiagnosa and Kddiagnosa rather than by
    ''' Counter, so the caller need not keep the key from Insert; all four parameters are declared
    ''' Char with size 15.
    ''' </summary>
    Public Function DeleteByID() As Boolean
        Dim oReturnValue As Boolean = False

        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprj_DiagPsn_DeleteByKeys4"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            cmdToExecute.Parameters.Add(New SqlParameter("@nobukti", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _nobukti))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdjnsdiagnosa", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdjnsdiagnosa))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()

            oReturnValue = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try

        Return oReturnValue
    End Function

#End Region


#Region " Public Overridable Methods  "

#Region "Selection Methods "
    ''' <summary>
    ''' Fills a DataTable named ri_diagnosa from spri_diagnosa_selectAll with no parameters; the
    ''' table name is only a label on the result.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim oReturnValue As DataTable
        Dim oSqlDataAdapter As SqlDataAdapter

        Dim cmdToExecute As SqlCommand = New SqlCommand

        cmdToExecute.CommandText = "spri_diagnosa_selectAll"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim resultTable As DataTable = New DataTable("ri_diagnosa")
        ' The adapter keeps a reference to cmdToExecute, so the connection assigned on the next
        ' line is still used when Fill runs.
        oSqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            _mainConnection.Open()
            ' Fill would open a closed connection itself; because it is already open here, Fill
            ' leaves it open and Finally closes it.
            oSqlDataAdapter.Fill(resultTable)

            oReturnValue = resultTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            oSqlDataAdapter.Dispose()
        End Try

        ' oReturnValue is assigned only after Fill succeeds, so on any exception this returns
        ' Nothing and callers must check for it.
        Return oReturnValue
    End Function
    ''' <summary>
    ''' Returns the rows of spri_diagnosa_SelectByNoReg for the current Noreg; if Noreg was never
    ''' set, NULL is sent as the filter.
    ''' </summary>
    Public Function SelectByNoReg() As DataTable
        Dim oReturnValue As DataTable
        Dim oSqlDataAdapter As SqlDataAdapter

        Dim cmdToExecute As SqlCommand = New SqlCommand

        cmdToExecute.CommandText = "spri_diagnosa_SelectByNoReg"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim resultTable As DataTable = New DataTable("ri_diagnosa")
        oSqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            ' Parameters are added after the adapter was built; this works because the adapter
            ' uses the same command object at Fill time.
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            _mainConnection.Open()
            oSqlDataAdapter.Fill(resultTable)

            oReturnValue = resultTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            oSqlDataAdapter.Dispose()
        End Try

        Return oReturnValue
    End Function
    ''' <summary>
    ''' Filters by Noreg and Kddiagnosa together through sprj_diagnosa_SelectByKdDiagnosaNNoReg and
    ''' returns the rows in a table named rj_diagnosa.
    ''' </summary>
    Public Function SelectByNoRegNKdDiagnosa() As DataTable
        Dim oReturnValue As DataTable
        Dim oSqlDataAdapter As SqlDataAdapter

        Dim cmdToExecute As SqlCommand = New SqlCommand

        cmdToExecute.CommandText = "sprj_diagnosa_SelectByKdDiagnosaNNoReg"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim resultTable As DataTable = New DataTable("rj_diagnosa")
        oSqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            _mainConnection.Open()
            oSqlDataAdapter.Fill(resultTable)

            oReturnValue = resultTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            oSqlDataAdapter.Dispose()
        End Try

        Return oReturnValue
    End Function
    ''' <summary>
    ''' Calls sprj_Tindakan_SelectByNoregNobukti using only Noreg and NoBukti from this instance's
    ''' state; the result table is still named ri_diagnosa.
    ''' </summary>
    Public Function SelectTindakanByNoRegNNoBukti() As DataTable
        Dim oReturnValue As DataTable
        Dim oSqlDataAdapter As SqlDataAdapter

        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprj_Tindakan_SelectByNoregNobukti"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim resultTable As DataTable = New DataTable("ri_diagnosa")
        oSqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            cmdToExecute.Parameters.Add(New SqlParameter("@nobukti", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _nobukti))

            _mainConnection.Open()
            oSqlDataAdapter.Fill(resultTable)

            oReturnValue = resultTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            oSqlDataAdapter.Dispose()
        End Try

        Return oReturnValue
    End Function

    ''' <summary>
    ''' Looks up by Norm and Kddiagnosa instead of by registration number, through
    ''' sprj_selectDiag_forKasusLama; Norm is otherwise sent only by InsertRD and Insert.
    ''' </summary>
    Public Function selectDiag_forKasusLama() As DataTable
        Dim oReturnValue As DataTable
        Dim oSqlDataAdapter As SqlDataAdapter
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprj_selectDiag_forKasusLama"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim resultTable As DataTable = New DataTable("rj_diagnosa")
        oSqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _norm))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddiagnosa))
            _mainConnection.Open()
            oSqlDataAdapter.Fill(resultTable)

            oReturnValue = resultTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            oSqlDataAdapter.Dispose()
        End Try

        Return oReturnValue
    End Function

    ''' <summary>
    ''' Uses the same Noreg and NoBukti pair as SelectTindakanByNoRegNNoBukti but queries
    ''' sprj_DiagPsn_SelectByNoregNobukti.
    ''' </summary>
    Public Function SelectByNoRegNoBukti() As DataTable
        Dim oReturnValue As DataTable
        Dim oSqlDataAdapter As SqlDataAdapter

        Dim cmdToExecute As SqlCommand = New SqlCommand

        cmdToExecute.CommandText = "sprj_DiagPsn_SelectByNoregNobukti"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim resultTable As DataTable = New DataTable("ri_diagnosa")
        oSqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
            cmdToExecute.Parameters.Add(New SqlParameter("@nobukti", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _nobukti))
            _mainConnection.Open()
            oSqlDataAdapter.Fill(resultTable)

            oReturnValue = resultTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            oSqlDataAdapter.Dispose()
        End Try

        Return oReturnValue
    End Function
#End Region

#End Region

#Region " Class Property Declarations "

    ''' <summary>
    ''' No null check is possible or needed for a Decimal; assigning it picks the row that Update,
    ''' Delete and DeleteByCounter act on.
    ''' </summary>
    Public Property Counter() As Decimal
        Get
            Return _counter
        End Get
        Set(ByVal Value As Decimal)
            _counter = Value
        End Set
    End Property

    ''' <summary>
    ''' Like every SqlString and SqlBoolean setter below, rejects a null value with
    ''' ArgumentOutOfRangeException and leaves the field unchanged, so a field is null only if its
    ''' property was never assigned.
    ''' </summary>
    Public Property Norm() As SqlString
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
    Public Property ClausaKecelakaan() As SqlString
        Get
            Return _kdDiagClausa
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Norm", "Norm can't be NULL")
            Else
                _kdDiagClausa = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sent by InsertRI, Insert and Update, not by InsertRD.
    ''' </summary>
    Public Property kasus() As SqlString
        Get
            Return _kasus
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kasus", "kasus can't be NULL")
            Else
                _kasus = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sent by all three inserts, DeleteByID and every select except SelectAll and
    ''' selectDiag_forKasusLama.
    ''' </summary>
    Public Property Noreg() As SqlString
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
    ''' Used by Insert, DeleteByID and the two Noreg-and-NoBukti selects.
    ''' </summary>
    Public Property NoBukti() As SqlString
        Get
            Return _nobukti
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nobukti", "Nobukti can't be NULL")
            Else
                _nobukti = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sent by the three inserts and by Update.
    ''' </summary>
    Public Property Kdmorf() As SqlString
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
    ''' Feeds Insert, Update and DeleteByID; InsertRD and InsertRI read Jndiagnosa instead.
    ''' </summary>
    Public Property Kdjnsdiagnosa() As SqlString
        Get
            Return _kdjnsdiagnosa
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jndiagnosa", "Jndiagnosa can't be NULL")
            Else
                _kdjnsdiagnosa = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sent by the three inserts and Update, and used as a filter by DeleteByID,
    ''' SelectByNoRegNKdDiagnosa and selectDiag_forKasusLama.
    ''' </summary>
    Public Property Kddiagnosa() As SqlString
        Get
            Return _kddiagnosa
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kddiagnosa", "Kddiagnosa can't be NULL")
            Else
                _kddiagnosa = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sent as a Bit by the three inserts and by Update.
    ''' </summary>
    Public Property Kasuslama() As SqlBoolean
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

    ''' <summary>
    ''' Sent only by Insert and Update.
    ''' </summary>
    Public Property legalitas() As SqlBoolean
        Get
            Return _legalitas
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("legalitas", "legalitas can't be NULL")
            Else
                _legalitas = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sent by the three inserts and by Update.
    ''' </summary>
    Public Property Kddokter() As SqlString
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

    Public Property Jndiagnosa() As SqlString
        Get
            Return _jndiagnosa
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jndiagnosa", "jndiagnosa can't be NULL")
            Else
                _jndiagnosa = Value
            End If
        End Set
    End Property
    Public Property kdClausaKecelakaan() As SqlString
        Get
            Return _kdClausaKecelakaan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdClausaKecelakaan", "kdClausaKecelakaan can't be NULL")
            Else
                _kdClausaKecelakaan = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Sent by the three inserts only, so changing it before Update has no effect on the stored
    ''' row.
    ''' </summary>
    Public Property Usrinsert() As SqlString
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
    ''' <summary>
    ''' Sent only by InsertRD; the other writes take the accident code from ClausaKecelakaan.
    ''' </summary>
    Public Property Kddiagkecelakaan() As SqlString
        Get
            Return _kddiagkecelakaan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kddiagkecelakaan", "kddiagkecelakaan can't be NULL")
            Else
                _kddiagkecelakaan = Value
            End If
        End Set
    End Property

#End Region

End Class
