' Stores one record's values in typed fields and sends them to stored procedures. Callers set the
' public properties and then call Insert, Update, Delete or DeleteByID, while three select methods
' return matching rows as a DataTable. Every method builds its own SqlCommand on the inherited
' _mainConnection, opens that connection just before executing and closes it in Finally, so no
' connection stays open between calls. The decimal _counter is the row key the methods share:
' Insert writes it back from an output parameter, and Update and Delete read it, so one of those
' must run, or Counter must be set, first. The catch blocks publish the exception and do not
' rethrow, so a failed call that gets past them ends without a Return and yields False or Nothing.
Imports system.Data
Imports system.Data.SqlClient
Imports system.Data.SqlTypes

''' <summary>
''' Insert, Update and Delete are Overrides, so code holding a BRInteractionBase reference reaches
''' these versions, while DeleteByID and the select methods can only be called through this class.
''' </summary>
Public Class TindakanPasien
    Inherits BRInteractionBase

#Region "Private Atributs"
    Private _counter As Decimal
    ''' <summary>
    ''' These SqlTypes fields start at their Null value, so any property a caller never sets reaches
    ''' the procedures as SQL NULL rather than as an empty string, False or zero.
    ''' </summary>
    Private _strNorm As SqlTypes.SqlString
    Private _strNoReg As SqlTypes.SqlString
    Private _strNoBukti As SqlTypes.SqlString
    Private _strKdGolTindakan As SqlTypes.SqlString
    Private _strKdTindakan As SqlTypes.SqlString
    Private _strKdGolOpr As SqlTypes.SqlString
    Private _blnCito As SqlTypes.SqlBoolean
    Private _strKdAnestesi As SqlTypes.SqlString
    Private _daTglMulaiOpr As SqlTypes.SqlDateTime
    Private _daTglAkhirOpr As SqlTypes.SqlDateTime
    Private _strJamMulaiOpr As SqlTypes.SqlString
    Private _strJamAkhirOpr As SqlTypes.SqlString
    Private _strKeterangan As SqlTypes.SqlString
    Private _strKdDokterOpr As SqlTypes.SqlString
    Private _strKdDokterAns As SqlTypes.SqlString
    ''' <summary>
    ''' No command in this class sends TglUpdate or TglInsert; they are only stored and returned
    ''' through their properties.
    ''' </summary>
    Private _daTglUpdate As SqlTypes.SqlDateTime
    Private _daTglInsert As SqlTypes.SqlDateTime
    ''' <summary>
    ''' Insert sends only UsrInsert and Update sends only UsrUpdate, so each must be set before its
    ''' own call or that parameter goes as NULL.
    ''' </summary>
    Private _strUsrUpdate As SqlTypes.SqlString
    Private _strUsrInsert As SqlTypes.SqlString
    Private _kdspesialisasi As SqlTypes.SqlString
    Private _kdtempatopr As SqlTypes.SqlString
    Private _ConnectionString As SqlTypes.SqlString
#End Region

#Region "Constructors"
    Sub New()
    End Sub

    Sub New(ByVal strConnectionString As String)
        ' Assigns the inherited ConnectionString property; this is the only step this overload
        ' adds to the parameterless constructor.
        ConnectionString = strConnectionString
    End Sub
#End Region

#Region "Selecting Methods"
    ''' <summary>
    ''' Selects by the current NoReg and NoBukti properties rather than by arguments, so both must
    ''' be set first, because unset ones go as NULL. It calls the same procedure as the two-argument
    ''' GetTindakanPasienData, but the returned table is named ri_diagnosa, so callers that look
    ''' tables up by name must use that name.
    ''' </summary>
    Public Function SelectTindakanByNoRegNNoBukti() As DataTable
        Dim cmdToExecute As SqlCommand
        cmdToExecute = New SqlCommand
        cmdToExecute.CommandText = "sprj_Tindakan_SelectByNoregNobukti"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim tblTindakan As DataTable = New datatable("ri_diagnosa")
        ' The adapter wraps the command, so the later Fill runs it as the select command and
        ' builds the table's columns from the procedure's result.
        Dim daTindakan As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

        ' The connection is opened explicitly inside Try, and Fill leaves a connection it finds
        ' open still open, so the close in Finally is what releases it on both the success and the
        ' failure path.
        cmdToExecute.Connection = _mainConnection

        'Handle exception if their is problemduring opening the connection
        Try
            'Setting the parameters
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoReg))
            ' Both keys are declared as Char with length 15, the same as in DeleteByID, Insert and
            ' the two-argument select.
            cmdToExecute.Parameters.Add(New SqlParameter("@nobukti", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoBukti))

            'Open the connection
            _mainConnection.Open()

            'Execute the SQL Command and fill the table
            daTindakan.Fill(tblTindakan)

            'Return the table
            Return tblTindakan

        Catch exp As Exception
            ' The catch does not rethrow, so after publishing, the function ends without a Return
            ' and yields Nothing; callers must check for Nothing before reading the table.
            ExceptionManager.Publish(exp)
        Finally
            ' Finally runs after the Return above has chosen its value, and the filled DataTable
            ' is disconnected, so closing the connection and disposing the command and adapter
            ' here does not empty it.
            _mainConnection.Close()
            cmdToExecute.Dispose()
            daTindakan.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Rows are selected by the registration number passed as ID.
    ''' </summary>
    Public Function GetTindakanPasienData(ByVal ID As String) As DataTable
        ' Fills a table named rj_tindakan with every row the procedure returns for that number;
        ' when nothing matches, the caller gets an empty table with zero rows, not Nothing.
        Dim cmdToExecute As SqlCommand
        cmdToExecute = New SqlCommand
        cmdToExecute.CommandText = "sprj_Tindakan_SelectByNoreg"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim tblTindakan As DataTable = New datatable("rj_tindakan")
        Dim daTindakan As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

        cmdToExecute.Connection = _mainConnection

        'Handle exception if their is problemduring opening the connection
        Try
            'Setting the parameters
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, ID))

            'Open the connection
            _mainConnection.Open()

            'Execute the SQL Command and fill the table
            daTindakan.Fill(tblTindakan)

            'Return the table
            Return tblTindakan

        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            daTindakan.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Uses the same procedure as SelectTindakanByNoRegNNoBukti, but the keys come from the
    ''' arguments, so this overload neither reads nor changes the NoReg and NoBukti properties.
    ''' </summary>
    Public Function GetTindakanPasienData(ByVal NoReg As String, ByVal NoBukti As String) As DataTable
        Dim cmdToExecute As SqlCommand
        cmdToExecute = New SqlCommand
        cmdToExecute.CommandText = "sprj_Tindakan_SelectByNoregNobukti"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        Dim tblTindakan As DataTable = New datatable("rj_tindakan")
        Dim daTindakan As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)

        cmdToExecute.Connection = _mainConnection

        'Handle exception if their is problemduring opening the connection
        Try
            'Setting the parameters
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, NoReg))
            cmdToExecute.Parameters.Add(New SqlParameter("@nobukti", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, NoBukti))

            'Open the connection
            _mainConnection.Open()

            'Execute the SQL Command and fill the table
            daTindakan.Fill(tblTindakan)

            'Return the table
            Return tblTindakan

        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            daTindakan.Dispose()
        End Try
    End Function
#End Region

#Region "Inserting Methods"
#End Region

#Region "Updating Methods"
#End Region

#Region "Deleting Methods"
    ''' <summary>
    ''' Deletes by _counter alone, so Insert must have run or Counter must be set first; on a fresh
    ''' instance the procedure receives 0. The affected-row count from ExecuteNonQuery is discarded,
    ''' so True means the call raised no exception, even if no row matched.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmdToExecute As SqlCommand
        cmdToExecute = New SqlCommand
        cmdToExecute.CommandText = "sprj_Tindakan_DeleteByCounter"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        cmdToExecute.Connection = _mainConnection

        'Handle exception if their is problemduring opening the connection
        Try
            'Setting the parameters
            cmdToExecute.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _counter))

            'Open the connection
            _mainConnection.Open()

            'Execute the SQL Command 
            cmdToExecute.ExecuteNonQuery()

            Return True

        Catch exp As Exception
            ' A failure leaves the Catch with no Return, so the Boolean function yields False.
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Deletes by the combination of NoReg, NoBukti and KdTindakan instead of the counter, so it
    ''' does not depend on Counter; all three properties must be set, because any unset one is sent
    ''' as NULL.
    ''' </summary>
    Public Function DeleteByID() As Boolean
        Dim cmdToExecute As SqlCommand
        cmdToExecute = New SqlCommand
        cmdToExecute.CommandText = "sprj_Tindakan_Delete"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        cmdToExecute.Connection = _mainConnection

        'Handle exception if their is problemduring opening the connection
        Try
            'Setting the parameters
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoReg))
            cmdToExecute.Parameters.Add(New SqlParameter("@nobukti", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoBukti))
            ' KdTindakan is declared with length 15 here, while Insert and Update declare the same
            ' parameter with length 10.
            cmdToExecute.Parameters.Add(New SqlParameter("@kdtindakan", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdTindakan))

            'Open the connection
            _mainConnection.Open()

            'Execute the SQL Command 
            cmdToExecute.ExecuteNonQuery()

            ' As in Delete, True only means ExecuteNonQuery returned without an exception,
            ' whatever number of rows it affected.
            Return True

        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function
#End Region

#Region "Custom Methods"
    ''' <summary>
    ''' Sends every field except UsrUpdate, TglUpdate and TglInsert, with Counter passed as an
    ''' output parameter, then reads the new key back into _counter. Before calling it, set
    ''' UsrInsert, because this method never sends UsrUpdate.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim cmdToExecute As SqlCommand
        cmdToExecute = New SqlCommand
        cmdToExecute.CommandText = "sprj_Tindakan_Insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        cmdToExecute.Connection = _mainConnection

        Try
            ' Add the parameters.
            cmdToExecute.Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNorm))
            cmdToExecute.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoReg))
            cmdToExecute.Parameters.Add(New SqlParameter("@nobukti", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strNoBukti))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdgoltindakan", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdGolTindakan))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdtindakan", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdTindakan))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdgolopr", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdGolOpr))
            ' @cito is a Bit; an unset Cito is SqlBoolean.Null and arrives as NULL, not as 0.
            cmdToExecute.Parameters.Add(New SqlParameter("@cito", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnCito))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdanestesi", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdAnestesi))
            cmdToExecute.Parameters.Add(New SqlParameter("@tglmulaiopr", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _daTglMulaiOpr))
            cmdToExecute.Parameters.Add(New SqlParameter("@tglakhiropr", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _daTglAkhirOpr))
            cmdToExecute.Parameters.Add(New SqlParameter("@jammulaiopr", SqlDbType.Char, 5, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strJamMulaiOpr))
            cmdToExecute.Parameters.Add(New SqlParameter("@jamakhiropr", SqlDbType.Char, 5, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strJamAkhirOpr))
            ' @keterangan is the only NVarChar parameter, with length 120, so it can carry Unicode
            ' text, while the code parameters go as Char or VarChar.
            cmdToExecute.Parameters.Add(New SqlParameter("@keterangan", SqlDbType.NVarChar, 120, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKeterangan))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddokteropr", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdDokterOpr))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddokterans", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdDokterAns))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdspesialisasi", SqlDbType.VarChar, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdspesialisasi))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdtempatopr", SqlDbType.VarChar, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdtempatopr))
            cmdToExecute.Parameters.Add(New SqlParameter("@usrinsert", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strUsrInsert))
            ' Declared as Output with precision 18 and scale 0, so the procedure returns a
            ' whole-number key; the value that matters is the one read from this parameter after
            ' ExecuteNonQuery.
            cmdToExecute.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Output, True, 18, 0, "", DataRowVersion.Proposed, _counter))

            ' Open the connection.
            _mainConnection.Open()

            ' Execute the command.
            cmdToExecute.ExecuteNonQuery()

            'Get The key ID
            _counter = cmdToExecute.Parameters("@counter").Value

            ' By this point _counter holds the key the procedure returned, so a following Update
            ' or Delete on this same instance acts on the row just inserted.
            Return True

        Catch exp As Exception
            ' Some error occured. Publish the exception.
            ExceptionManager.Publish(exp)
        Finally
            ' When ExecuteNonQuery throws, the read-back line is skipped, so _counter keeps its
            ' earlier value while the connection is still closed here.
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the row whose key is _counter with the current field values. Norm, NoReg and
    ''' NoBukti are not passed, so this call cannot change them, and each passed property that is
    ''' unset reaches the procedure as NULL.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim cmdToExecute As SqlCommand
        cmdToExecute = New SqlCommand
        cmdToExecute.CommandText = "sprj_Tindakan_Update"
        cmdToExecute.CommandType = CommandType.StoredProcedure

        cmdToExecute.Connection = _mainConnection

        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdgoltindakan", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdGolTindakan))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdtindakan", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdTindakan))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdgolopr", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdGolOpr))
            cmdToExecute.Parameters.Add(New SqlParameter("@cito", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _blnCito))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdanestesi", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdAnestesi))
            cmdToExecute.Parameters.Add(New SqlParameter("@tglmulaiopr", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _daTglMulaiOpr))
            cmdToExecute.Parameters.Add(New SqlParameter("@tglakhiropr", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _daTglAkhirOpr))
            cmdToExecute.Parameters.Add(New SqlParameter("@jammulaiopr", SqlDbType.Char, 5, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strJamMulaiOpr))
            cmdToExecute.Parameters.Add(New SqlParameter("@jamakhiropr", SqlDbType.Char, 5, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strJamAkhirOpr))
            cmdToExecute.Parameters.Add(New SqlParameter("@keterangan", SqlDbType.NVarChar, 120, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKeterangan))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddokteropr", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdDokterOpr))
            cmdToExecute.Parameters.Add(New SqlParameter("@kddokterans", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strKdDokterAns))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdspesialisasi", SqlDbType.VarChar, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdspesialisasi))
            cmdToExecute.Parameters.Add(New SqlParameter("@kdtempatopr", SqlDbType.VarChar, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdtempatopr))
            cmdToExecute.Parameters.Add(New SqlParameter("@usrupdate", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _strUsrUpdate))
            ' @counter is Input here, unlike in Insert, with the same precision of 18 and scale of
            ' 0, so it identifies the row to change instead of receiving a new key.
            cmdToExecute.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))

            ' Open connection.
            _mainConnection.Open()

            ' Execute query.
            cmdToExecute.ExecuteNonQuery()

            ' The affected-row count is discarded, so a counter that matches no row still returns
            ' True.
            Return True
        Catch exp As Exception
            ' Some error occured. Publish the exception.
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function
#End Region

#Region "Class Property Declarations"
   ''' <summary>
   ''' Setting Counter directly lets Update and Delete target an existing row without calling Insert
   ''' first; as a plain Decimal it can never be null and starts at 0.
   ''' </summary>
   Public Property [Counter]() As [Decimal]
        Get
            Return _counter
        End Get
        Set(ByVal Value As [Decimal])
            _counter = value
        End Set
    End Property

    Public Property Norm() As SqlTypes.SqlString
        Get
            Return _strNorm
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strNorm = value
        End Set
    End Property

    Public Property NoReg() As SqlTypes.SqlString
        Get
            Return _strNoReg
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strNoReg = value
        End Set
    End Property

    Public Property NoBukti() As SqlTypes.SqlString
        Get
            Return _strNoBukti
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strNoBukti = value
        End Set
    End Property

    Public Property KdGolTindakan() As SqlTypes.SqlString
        Get
            Return _strKdGolTindakan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strKdGolTindakan = value
        End Set
    End Property

    Public Property KdTindakan() As SqlTypes.SqlString
        Get
            Return _strKdTindakan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strKdTindakan = value
        End Set
    End Property

    Public Property KdGolOpr() As SqlTypes.SqlString
        Get
            Return _strKdGolOpr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strKdGolOpr = value
        End Set
    End Property

    Public Property Cito() As SqlTypes.SqlBoolean
        Get
            Return _blnCito
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            _blnCito = value
        End Set
    End Property

    Public Property KdAnestesi() As SqlTypes.SqlString
        Get
            Return _strKdAnestesi
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strKdAnestesi = value
        End Set
    End Property

    ''' <summary>
    ''' SqlDateTime covers a narrower range than DateTime, so converting an out-of-range DateTime
    ''' fails in the caller before any command runs.
    ''' </summary>
    Public Property TglMulaiOpr() As SqlTypes.SqlDateTime
        Get
            Return _daTglMulaiOpr
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _daTglMulaiOpr = value
        End Set
    End Property

    Public Property TglAkhirOpr() As SqlTypes.SqlDateTime
        Get
            Return _daTglAkhirOpr
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _daTglAkhirOpr = value
        End Set
    End Property

    ''' <summary>
    ''' Held as text separate from the date properties; Insert and Update send it as Char with
    ''' length 5.
    ''' </summary>
    Public Property JamMulaiOpr() As SqlTypes.SqlString
        Get
            Return _strJamMulaiOpr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strJamMulaiOpr = value
        End Set
    End Property

    Public Property JamAkhirOpr() As SqlTypes.SqlString
        Get
            Return _strJamAkhirOpr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strJamAkhirOpr = value
        End Set
    End Property

    Public Property Keterangan() As SqlTypes.SqlString
        Get
            Return _strKeterangan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strKeterangan = value
        End Set
    End Property

    Public Property KdDokterOpr() As SqlTypes.SqlString
        Get
            Return _strKdDokterOpr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strKdDokterOpr = value
        End Set
    End Property

    Public Property KdDokterAns() As SqlTypes.SqlString
        Get
            Return _strKdDokterAns
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strKdDokterAns = value
        End Set
    End Property

    Public Property TglUpdate() As SqlTypes.SqlDateTime
        Get
            Return _daTglUpdate
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _daTglUpdate = value
        End Set
    End Property

    Public Property TglInsert() As SqlTypes.SqlDateTime
        Get
            Return _daTglInsert
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            _daTglInsert = value
        End Set
    End Property

    Public Property UsrUpdate() As SqlTypes.SqlString
        Get
            Return _strUsrUpdate
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strUsrUpdate = value
        End Set
    End Property

    Public Property UsrInsert() As SqlTypes.SqlString
        Get
            Return _strUsrInsert
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _strUsrInsert = value
        End Set
    End Property

    ''' <summary>
    ''' Sent as VarChar with length 10, like KdTempatOpr, while the other code properties go as
    ''' Char.
    ''' </summary>
    Public Property KdSpesialisasi() As SqlTypes.SqlString
        Get
            Return _kdspesialisasi
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _kdspesialisasi = value
        End Set
    End Property

    Public Property KdTempatOpr() As SqlTypes.SqlString
        Get
            Return _kdtempatopr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            _kdtempatopr = value
        End Set
    End Property

#End Region
End Class
