' Wraps diagnosis rows behind stored procedures. Callers fill the null-checked properties, then
' call Insert, InsertUpdate or Delete to write them, or call SelectAll, SelectByTglDiagnosaRM or
' Get_DynamicDiagnose to read a DataTable. Each method builds its own SqlCommand on the
' _mainConnection inherited from BRInteractionBase. It opens that connection just before executing
' and closes it in a Finally block, so no call leaves it open for the next one. An exception
' raised inside a method's Try block is handed to ExceptionManager.Publish and not rethrown. The
' write methods then return False, and the read methods return Nothing.
#Region "Namespace Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

#End Region

''' <summary>
''' Gets ConnectionString and _mainConnection from BRInteractionBase; Insert, Delete and SelectAll
''' override its members, while InsertUpdate, SelectByTglDiagnosaRM and Get_DynamicDiagnose are
''' added here.
''' </summary>
Public Class Diagnosa
    Inherits BRInteractionBase

#Region "Member Variables"

    ''' <summary>
    ''' Key of the diagnosis row: Insert and InsertUpdate send it with four other fields, and Delete
    ''' sends it alone.
    ''' </summary>
    Private _kddiagnosa As SqlString
    Private _nmdiagnosa As SqlString
    Private _nodtd As SqlString
    Private _penyakit As SqlBoolean
    ''' <summary>
    ''' Like the other fields it starts at its type's default; because every setter below refuses
    ''' null, a field can be null only if it was never assigned, and a null SqlTypes value goes to
    ''' the procedure as SQL NULL.
    ''' </summary>
    Private _urutmorb As SqlInt16 = Nothing
    Private _tglregistrasi As SqlDateTime
#End Region

#Region "Class Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        MyBase.New()
        Me.ConnectionString = strConnectionString
    End Sub

#End Region

#Region "Custom Function"
    ''' <summary>
    ''' Runs sprm_Dynamic_Get_Diagnose with the diagnosis code and a field selector passed straight
    ''' through, and returns the rows the procedure yields in a table named "Poliklinik"; when an
    ''' exception is caught, no Return runs, so the function yields Nothing.
    ''' </summary>
    Public Function Get_DynamicDiagnose(ByVal kddiagnose As String, ByVal namafield As String) As DataTable

        Dim cmd As New SqlCommand()
        cmd.CommandText = "sprm_Dynamic_Get_Diagnose"
        cmd.CommandType = CommandType.StoredProcedure
        Dim dtbData As New DataTable("Poliklinik")
        ' The adapter is built from cmd before cmd.Connection is assigned; this works because Fill
        ' reads the command's connection only when it runs.
        Dim adapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        'Build sql parameters
        Try

            ' The two-argument SqlParameter constructor infers the SQL type from the .NET value,
            ' so both strings go as NVarChar with a size taken from their content.
            cmd.Parameters.Add(New SqlParameter("@kddiagnosa", kddiagnose))
            cmd.Parameters.Add(New SqlParameter("@kdfield", namafield))

            'Open connection.
            _mainConnection.Open()

            'Execute query.
            adapter.Fill(dtbData)

            ' Returning inside Try still runs Finally, so the connection is closed and cmd and
            ' adapter disposed before the caller gets the table, which stays usable because a
            ' DataTable is disconnected.
            Return dtbData

        Catch ex As Exception
            ExceptionManager.Publish(ex)

        Finally
            'Close connection.
            _mainConnection.Close()
            cmd.Dispose()
            adapter.Dispose()
        End Try

    End Function
#End Region

#Region "Overloaded CRUD"

#Region "Overridden ADO Methods"

    ''' <summary>
    ''' Writes a row through sprs_Diagnosa_Insert from the five write fields; True only means
    ''' ExecuteNonQuery returned without throwing, not that a row count was checked.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim result As Boolean = False
        Dim cmd As New SqlCommand()

        'Assign main proc data
        cmd.CommandText = "dbo.[sprs_Diagnosa_Insert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        'Build sql parameters
        Try

            ' Each parameter fixes type and size; for an input string longer than Size, SqlClient
            ' sends only the first Size characters, so a 12-character code reaches the procedure
            ' as its first 10.
            cmd.Parameters.Add(New SqlParameter("@KodeDiagnosa", SqlDbType.Char, 10, _
                                ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", _
                                DataRowVersion.Proposed, _kddiagnosa))

            cmd.Parameters.Add(New SqlParameter("@nmDiagnosa", SqlDbType.NVarChar, 225, _
                                ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", _
                                DataRowVersion.Proposed, _nmdiagnosa))

            cmd.Parameters.Add(New SqlParameter("@Penyakit", SqlDbType.Bit, 1, _
                                ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", _
                                DataRowVersion.Proposed, _penyakit))

            ' SmallInt is the SQL counterpart of SqlInt16, so any value the urutmorb property
            ' accepts fits this parameter.
            cmd.Parameters.Add(New SqlParameter("@UrutMorb", SqlDbType.SmallInt, 4, _
                                ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", _
                                DataRowVersion.Proposed, _urutmorb))

            cmd.Parameters.Add(New SqlParameter("@NoDTD", SqlDbType.Char, 15, _
                                ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", _
                                DataRowVersion.Proposed, _nodtd))
            'Open connection.
            _mainConnection.Open()

            'Execute query.
            cmd.ExecuteNonQuery()

            ' Reached only when ExecuteNonQuery did not throw; an exception skips it and the
            ' method returns the initial False.
            result = True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            'Close connection.
            _mainConnection.Close()
            cmd.Dispose()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Not an override. It sends the same five fields as Insert to sprs_diagnosa_insertupdate.
    ''' </summary>
    Public Function InsertUpdate() As Boolean
        Dim result As Boolean = False
        Dim cmd As New SqlCommand()

        'Assign main proc data
        cmd.CommandText = "sprs_diagnosa_insertupdate"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        'Build sql parameters
        Try
            cmd.Parameters.Add(New SqlParameter("@kodediagnosa", SqlDbType.Char, 10, ParameterDirection.Input, _
                                    False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _
                                    _kddiagnosa))

            cmd.Parameters.Add(New SqlParameter("@nmdiagnosa", SqlDbType.NVarChar, 225, ParameterDirection.Input, _
                                    False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _
                                    _nmdiagnosa))

            cmd.Parameters.Add(New SqlParameter("@penyakit", SqlDbType.Bit, 1, ParameterDirection.Input, _
                                    False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _
                                    _penyakit))

            cmd.Parameters.Add(New SqlParameter("@urutmorb", SqlDbType.SmallInt, 4, ParameterDirection.Input, _
                                    False, CType(4, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _
                                    _urutmorb))

            cmd.Parameters.Add(New SqlParameter("@nodtd", SqlDbType.Char, 10, ParameterDirection.Input, _
                                    False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _
                                    _nodtd))

            'Open connection.
            _mainConnection.Open()

            'Execute query.
            cmd.ExecuteNonQuery()

            ' As in Insert, True records only that no exception was raised.
            result = True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            'Close connection.
            _mainConnection.Close()
            cmd.Dispose()
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Removes the row matched by _kddiagnosa alone, so kddiagnosa must be set first; a
    ''' never-assigned key goes as SQL NULL.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim result As Boolean = False
        Dim cmd As New SqlCommand()

        'Assign main proc data
        cmd.CommandText = "dbo.[sprs_Diagnosa_Delete]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        'Build sql parameters
        Try

            cmd.Parameters.Add(New SqlParameter("@kddiagnosa", SqlDbType.Char, 10, _
                                ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", _
                                DataRowVersion.Proposed, _kddiagnosa))

            'Open connection.
            _mainConnection.Open()

            'Execute query.
            cmd.ExecuteNonQuery()

            ' Also reached when the procedure matched no row, provided it raised no error, so True
            ' does not prove a deletion.
            result = True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            'Close connection.
            _mainConnection.Close()
            cmd.Dispose()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns every row from sprs_Diagnosa_SelectAll in a table named "diagnosa", or Nothing after
    ''' publishing a caught exception.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable

        Dim cmd As New SqlCommand()
        cmd.CommandText = "dbo.[sprs_Diagnosa_SelectAll]"
        cmd.CommandType = CommandType.StoredProcedure
        Dim dtbData As New DataTable("diagnosa")
        Dim adapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        'Build sql parameters
        Try

            'Open connection.
            _mainConnection.Open()

            'Execute query.
            adapter.Fill(dtbData)

            Return dtbData

        Catch ex As Exception
            ExceptionManager.Publish(ex)

        Finally
            'Close connection.
            _mainConnection.Close()
            cmd.Dispose()
            adapter.Dispose()
        End Try

    End Function

    Public Function SelectByTglDiagnosaRM(ByVal app As Object, ByVal pilihtgl As Object) As DataTable
        Dim cmd As New SqlCommand()
        cmd.CommandText = "dbo.[sprm_Registrasi_SelectByTglDiagnosaRM]"
        cmd.CommandType = CommandType.StoredProcedure
        Dim dtbData As New DataTable("diagnosa")
        Dim adapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        'Build sql parameters
        Try
            cmd.Parameters.Add(New SqlParameter("@module", app))
            cmd.Parameters.Add(New SqlParameter("@pilihtgl", pilihtgl))
            cmd.Parameters.Add(New SqlParameter("@tglregistrasi", _tglregistrasi))

            'Open connection.
            _mainConnection.Open()

            'Execute query.
            adapter.Fill(dtbData)

            Return dtbData

        Catch ex As Exception
            ExceptionManager.Publish(ex)

        Finally
            'Close connection.
            _mainConnection.Close()
            cmd.Dispose()
            adapter.Dispose()
        End Try
    End Function
#End Region

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Every setter in this class throws ArgumentOutOfRangeException on a null value, so a field
    ''' can be replaced once set but never cleared back to null through its property.
    ''' </summary>
    Public Property kddiagnosa() As SqlString
        Get
            Return _kddiagnosa
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kddiagnosa", "kddiagnosa can't be NULL")
            Else
                _kddiagnosa = Value
            End If
        End Set
    End Property


    Public Property nmdiagnosa() As SqlString
        Get
            Return _nmdiagnosa
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nmdiagnosa", "nmdiagnosa can't be NULL")
            Else
                _nmdiagnosa = Value
            End If
        End Set
    End Property

    Public Property penyakit() As SqlBoolean
        Get
            Return _penyakit
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("penyakit", "penyakit can't be NULL")
            Else
                _penyakit = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Int16 range is enforced when the caller builds the SqlInt16, before this setter runs;
    ''' the setter adds only the null check.
    ''' </summary>
    Public Property urutmorb() As SqlInt16
        Get
            Return _urutmorb
        End Get
        Set(ByVal Value As SqlInt16)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("urutmorb", "urutmorb can't be NULL")
            Else
                _urutmorb = Value
            End If
        End Set
    End Property

    Public Property nodtd() As SqlString
        Get
            Return _nodtd
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nodtd", "nodtd can't be NULL")
            Else
                _nodtd = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Non-null dates are stored as given; SqlDateTime itself already limits them to its supported
    ''' range.
    ''' </summary>
    Public Property tglregistrasi() As SqlDateTime
        Get
            Return _tglregistrasi
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("tglregistrasi", _
                                                "tglregistrasi can't be NULL")
            Else
                _tglregistrasi = Value
            End If
        End Set
    End Property
#End Region

End Class
