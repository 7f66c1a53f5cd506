' Business-rule entity for a "Berkas" row with a code, a name, an insert date and an insert user,
' built on four stored procedures: spri_Berkas_Insert, _Update, _Delete and _SelectAll. A caller
' sets the properties first, then calls one data method. Each method binds the fields as
' parameters, opens the inherited _mainConnection, runs a single command and closes the connection
' in Finally. Exceptions are published through ExceptionManager and not rethrown, so a failure
' shows up only as False from Insert, Update and Delete, or Nothing from SelectAll.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Public Class BerkasRM
    Inherits BRInteractionBase

#Region " Class Member Declarations "
    '----------------------------------------------------
    ' Member Variables
    '----------------------------------------------------
    Private _KodeLayan, _Namalayan, _usrinsert As SqlString
    ''' <summary>
    ''' A SqlString or SqlDateTime left at its default value is Null, so a field whose property was
    ''' never set is sent to the procedure as a database null.
    ''' </summary>
    Private _tglinsert As SqlDateTime
#End Region

#Region " Class Property Declarations "
    '----------------------------------------------------
    ' Property routines to Set, Get or Retrieve values 
    ' using these properties.
    '----------------------------------------------------
    Public Property KodeLayan() As SqlString
        Get
            Return _KodeLayan
        End Get
        Set(ByVal Value As SqlString)
            ' Setting SqlString.Null throws here, so a field is non-null once set; this does not
            ' cover fields that were never assigned.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kode", "Kode Can't be Null")
            Else
                _KodeLayan = Value
            End If
        End Set
    End Property

    Public Property Namalayan() As SqlString
        Get
            Return _Namalayan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nama", "Nama Can't be Null")
            Else
                _Namalayan = Value
            End If
        End Set
    End Property

    Public Property TglInsert() As SQLDateTime
        Get
            Return _tglinsert
        End Get
        Set(ByVal value As SQLdatetime)
            ' TglInsert and UsrInsert are bound only by Insert; Update and Delete ignore them.
            If value.IsNull Then
                Throw (New ArgumentOutOfRangeException("TglInsert", "TglInsert can't be NULL"))
            Else
                _tglinsert = value
            End If
        End Set
    End Property
    Public Property UsrInsert() As SqlString
        Get
            Return _usrinsert
        End Get
        Set(ByVal value As SqlString)
            If value.IsNull Then
                Throw New ArgumentOutOfRangeException("UsrInsert", _
                    "UsrInsert can't be NULL")
            Else
                _usrinsert = value
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    '----------------------------------------------------
    ' Default Constructor 0 arguments
    '----------------------------------------------------
    Public Sub New()
    End Sub

    '----------------------------------------------------
    ' Constructor 1 arg
    '----------------------------------------------------

    Public Sub New(ByVal strConnectionString As String)
        ' Only stores the string on the inherited ConnectionString; the parameterless constructor
        ' leaves it to the caller.
        Me.ConnectionString = strConnectionString
    End Sub

#End Region

    ''' <summary>
    ''' The function value starts as False and becomes True only after ExecuteNonQuery returns, so
    ''' any exception leaves False.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand

        cmdToExecute.CommandText = "spri_Berkas_Insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            ' The code is sent as Char(15) and the name as NVarChar(50); values longer than these
            ' sizes are cut to fit by the parameter.
            cmdToExecute.Parameters.Add(New SqlParameter("@kdLayan", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), _
                "", DataRowVersion.Proposed, _KodeLayan))
            cmdToExecute.Parameters.Add(New SqlParameter("@NmLayan", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), _
                "", DataRowVersion.Proposed, _Namalayan))
            ' Size 8, precision 23 and scale 3 describe SQL Server's datetime type, which keeps
            ' milliseconds to three digits.
            cmdToExecute.Parameters.Add(New SqlParameter("@tglinsert", SqlDbType.DateTime, 8, ParameterDirection.Input, False, CType(23, Byte), CType(3, Byte), _
                "", DataRowVersion.Proposed, _tglinsert))
            cmdToExecute.Parameters.Add(New SqlParameter("@usrinsert", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, _
                "", DataRowVersion.Proposed, _usrinsert))

            ' Open sits inside Try, so a failed Open is still published and the Finally still
            ' closes and disposes.
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            Insert = True

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Sends only the code and the name; here the name goes as VarChar(100), not the NVarChar(50)
    ''' used by Insert.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "spri_Berkas_Update"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdLayan", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), _
               "", DataRowVersion.Proposed, _KodeLayan))
            cmdToExecute.Parameters.Add(New SqlParameter("@nmLayan", SqlDbType.VarChar, 100, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), _
               "", DataRowVersion.Proposed, _Namalayan))
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            Update = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Only the code is passed, so KodeLayan must be set before calling.
    ''' </summary>
    Public Overrides Function Delete() As Boolean

        Dim cmdToExecute As SqlCommand = New SqlCommand

        cmdToExecute.CommandText = "spri_Berkas_Delete"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            cmdToExecute.Parameters.Add(New SqlParameter("@kdLayan", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), _
                "", DataRowVersion.Proposed, _KodeLayan))
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The returned table is named "ri_Berkas" and gets its columns from the procedure's result
    ''' set.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmdToExecute As New SqlCommand
        cmdToExecute.CommandText = "spri_Berkas_SelectAll"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim myDatatable As DataTable = New DataTable("ri_Berkas")
        Dim adapterER As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            _mainConnection.Open()
            adapterER.Fill(myDatatable)
            ' Return inside Try still runs the Finally first. The filled DataTable stays usable
            ' after the connection closes because it holds its own copy of the rows.
            Return myDatatable
        Catch ex As Exception
            ' After a caught exception, control leaves the function without a Return, so the
            ' caller gets Nothing.
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
            adapterER.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Empty override: no transaction is started, and each data method commits on its own.
    ''' </summary>
    Protected Overrides Sub Begintrans()

    End Sub

End Class
