' Moves one report-definition record between SqlString properties and stored procedures. Callers
' set the properties, then call Insert, Update, Delete or SelectAll_byType. Each of these copies
' the fields it needs into parameters of its own procedure. Every call opens the inherited
' _mainConnection, runs one command and closes it in Finally, so no connection stays open between
' calls. Exceptions go to ExceptionManager.Publish and are not rethrown, so a failed write returns
' False and a failed read returns Nothing.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Public Class LapRL
    Inherits BRInteractionBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' The fields are SqlString, so a SQL Null stays distinct from an empty string. The setters of
    ''' Nomor, kdlaporan, nmlaporan and kdtyperl refuse Null, while RelatedField accepts it.
    ''' </summary>
    Private _Nomor, _kdlaporan, _nmlaporan, _nmprocedure, _kdtyperl, _relatedField As SqlString
#End Region

#Region " Class Property Declarations "
    Public Property Nomor() As SqlString
        Get
            Return (_Nomor)
        End Get
        Set(ByVal Value As SqlString)
            ' Only SqlString.Null is refused here; an empty string is not Null, so it passes and
            ' is stored.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nomor", "Nomor can't be empty")
            Else
                _Nomor = Value
            End If
        End Set
    End Property
    Public Property kdlaporan() As SqlString
        Get
            Return (_kdlaporan)
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdlaporan", "kdlaporan can't be empty")
            Else
                _kdlaporan = Value
            End If
        End Set
    End Property
    Public Property nmlaporan() As SqlString
        Get
            Return (_nmlaporan)
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nmlaporan", "nmlaporan can't be empty")
            Else
                _nmlaporan = Value
            End If
        End Set
    End Property
    Public Property kdtyperl() As SqlString
        Get
            Return (_kdtyperl)
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdtyperl", "kdtyperl can't be empty")
            Else
                _kdtyperl = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' This setter has no Null check, so RelatedField can hold Null, and Insert and Update send it
    ''' as it is.
    ''' </summary>
    Public Property RelatedField() As SqlString
        Get
            Return _relatedField
        End Get
        Set(ByVal Value As SqlString)

            _relatedField = Value

        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB runs the implicit parameterless base constructor first, then sets the inherited
    ''' ConnectionString used by _mainConnection.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub
#End Region

    ' Insert method 
    Public Overrides Function Insert() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_RS_MASTER_RPT_RL_Insert"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            ' Parameters.Add(name, value) takes the SQL type from each SqlString value. The names
            ' must match the procedure's parameter names exactly.
            cmdToExecute.Parameters.Add("@sNomor", _Nomor)
            cmdToExecute.Parameters.Add("@skdlaporan", _kdlaporan)
            cmdToExecute.Parameters.Add("@snmlaporan", _nmlaporan)
            cmdToExecute.Parameters.Add("@skdtyperl", _kdtyperl)
            cmdToExecute.Parameters.Add("@sRelatedField", _relatedField)
            _mainConnection.Open()
            cmdToExecute.ExecuteNonQuery()
            ' Finally still runs after this Return, so the connection is closed on the success
            ' path as well as on the failure path.
            Return True
        Catch ex As Exception
            ' The exception is published and swallowed. This path has no Return, so the function
            ' yields False.
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmdToExecute.Dispose()
        End Try
    End Function

    ' Update method() 
    Public Overrides Function Update() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_RS_MASTER_RPT_RL_Update"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            ' Update sends the same five parameters as Insert. Which of them select the row to
            ' change is decided inside the procedure, not here.
            cmdToExecute.Parameters.Add("@sNomor", _Nomor)
            cmdToExecute.Parameters.Add("@skdlaporan", _kdlaporan)
            cmdToExecute.Parameters.Add("@snmlaporan", _nmlaporan)
            cmdToExecute.Parameters.Add("@skdtyperl", _kdtyperl)
            cmdToExecute.Parameters.Add("@sRelatedField", _relatedField)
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

    ' Delete method() 
    Public Overrides Function Delete() As Boolean
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_RS_MASTER_RPT_RL_Delete"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        cmdToExecute.Connection = _mainConnection
        Try
            ' Delete sends only kdlaporan, so it is the only field that must be set before
            ' calling; the other fields are ignored.
            cmdToExecute.Parameters.Add("@skdlaporan", _kdlaporan)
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


    ' Select All byType method
    Public Function SelectAll_byType() As DataTable
        Dim cmdToExecute As SqlCommand = New SqlCommand
        cmdToExecute.CommandText = "sprs_RS_MASTER_RPT_RL_byType"
        cmdToExecute.CommandType = CommandType.StoredProcedure
        Dim toReturn As New DataTable("RS_MASTER_RPT_RL")
        Dim adapter As New SqlDataAdapter(cmdToExecute)
        cmdToExecute.Connection = _mainConnection
        Try
            ' The rows are filtered by the current kdtyperl, so set it before calling. The result
            ' table is named RS_MASTER_RPT_RL.
            cmdToExecute.Parameters.Add("@skdtyperl", _kdtyperl)
            ' The connection is opened before Fill, so Fill leaves it open. The Finally block then
            ' closes it and disposes the adapter.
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


End Class
