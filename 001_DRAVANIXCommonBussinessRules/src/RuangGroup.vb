' Maintains room-group records, each a code and a name, through stored procedures, and lists the
' groups assigned to a user group. Callers set the properties and then call Insert, Update or
' Delete, which send those values as parameters, while SelectAll and SelectGroupRuangByUserGroupID
' return DataTables. Each method opens the inherited _mainConnection, runs one command and closes
' the connection in Finally. Each method publishes any exception through ExceptionManager instead
' of rethrowing it, so a failure shows up only as a False or Nothing result.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Partial Public Class RuangGroup
    Inherits BRInteractionBase
#Region "Class Member Declarations"
    Private _KdGroupRuang As SqlString
    Private _NmGroupRuang As SqlString
    Private _UsrUpdate, _UsrInsert As SqlString
    Private _TglInsert, _TglUpdate As SqlDateTime

#End Region


    Public Sub New()
        MyBase.New()
        init()
    End Sub

    ''' <summary>
    ''' Unlike the parameterless constructor, this one assigns ConnectionString on the base class
    ''' before init runs.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        MyBase.New()
        Me.ConnectionString = strConnectionString
        init()
    End Sub

    Private Sub init()
    End Sub

#Region "CRUD"
    Public Overrides Function Insert() As Boolean

        Dim _cmd As New SqlCommand

        _cmd.CommandText = "dbo.[sprs_RuangGroup_Insert]"
        _cmd.CommandType = CommandType.StoredProcedure
        _cmd.Connection = _mainConnection

        Try

            ' Insert sends the code, the name and the inserting user, and a code longer than 10
            ' characters is truncated to 10. TglInsert and TglUpdate are not passed by any command
            ' here.
            _cmd.Parameters.Add(New SqlParameter("@kdGroupRuang", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _KdGroupRuang))
            _cmd.Parameters.Add(New SqlParameter("@nmGroupRuang", SqlDbType.VarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _NmGroupRuang))
            _cmd.Parameters.Add(New SqlParameter("@usrInsert", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _UsrInsert))

            _mainConnection.Open()
            _cmd.ExecuteNonQuery()

            ' This line is reached only if ExecuteNonQuery did not throw. On an exception, Catch
            ' publishes it and the function ends without a Return, so Visual Basic yields False.
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _cmd.Dispose()
        End Try

    End Function
    Public Overrides Function Update() As Boolean

        Dim _cmd As New SqlCommand

        _cmd.CommandText = "dbo.[sprs_RuangGroup_Update]"
        _cmd.CommandType = CommandType.StoredProcedure
        _cmd.Connection = _mainConnection

        Try
            _cmd.Parameters.Add(New SqlParameter("@kdGroupRuang", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _KdGroupRuang))
            _cmd.Parameters.Add(New SqlParameter("@nmGroupRuang", SqlDbType.VarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _NmGroupRuang))
            ' Update sends the current code and name together with UsrUpdate, so a name left unset
            ' goes to the procedure as NULL.
            _cmd.Parameters.Add(New SqlParameter("@usrUpdate", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _UsrUpdate))

            _mainConnection.Open()
            _cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _cmd.Dispose()
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        Dim _cmd As New SqlCommand

        _cmd.CommandText = "dbo.[sprs_RuangGroup_Delete]"
        _cmd.CommandType = CommandType.StoredProcedure
        _cmd.Connection = _mainConnection

        Try
            ' Only the code is sent, so the name and user fields have no effect on Delete.
            _cmd.Parameters.Add(New SqlParameter("@kdGroupRuang", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _KdGroupRuang))

            _mainConnection.Open()
            _cmd.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _cmd.Dispose()
        End Try
    End Function

    Public Overrides Function SelectAll() As DataTable
        Dim _cmd As New SqlCommand
        _cmd.CommandText = "dbo.[sprs_RuangGroup_SelectAll]"
        _cmd.CommandType = CommandType.StoredProcedure
        Dim _dt As New DataTable("RuangGroup")
        Dim _da As New SqlDataAdapter(_cmd)
        _cmd.Connection = _mainConnection

        Try
            _mainConnection.Open()
            _da.Fill(_dt)

            ' The returned DataTable is named RuangGroup. On failure the function returns Nothing,
            ' so callers should check the result before binding it.
            Return _dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _cmd.Dispose()
            _da.Dispose()
        End Try
    End Function
#End Region

#Region "PoolByUserGroup"
    Public Function SelectGroupRuangByUserGroupID(UserGroupID As String) As DataTable
        Dim _cmd As New SqlCommand
        _cmd.CommandText = "sprs_ruanggroup_selectbyusergroupid"
        _cmd.CommandType = CommandType.StoredProcedure
        Dim _dt As New DataTable("sprs_ruanggroup_selectbyusergroupid")
        Dim _da As New SqlDataAdapter(_cmd)
        _cmd.Connection = _mainConnection

        Try
            ' UserGroupID is passed as given, and AddWithValue infers its type as nvarchar from
            ' the String.
            _cmd.Parameters.AddWithValue("@UserGroupID", UserGroupID)
            _mainConnection.Open()
            _da.Fill(_dt)

            Return _dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _cmd.Dispose()
            _da.Dispose()
        End Try
    End Function
#End Region

#Region "Property Implementations"
    Public Property KdGroupRuang() As SqlString
        Get
            Return _KdGroupRuang
        End Get
        Set(ByVal Value As SqlString)
            ' Only SqlString.Null is rejected, and an empty string passes. For example,
            ' KdGroupRuang = SqlString.Null throws ArgumentOutOfRangeException, while KdGroupRuang
            ' = "" is stored and sent to the procedures unchanged.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdGroupRuang", "KdGroupRuang can't be empty")
            End If
            _KdGroupRuang = Value
        End Set
    End Property
    Public Property NmGroupRuang() As SqlString
        Get
            Return _NmGroupRuang
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                ' The exception gives NamaGroup as its parameter name, not NmGroupRuang, which
                ' matters to code that inspects ParamName.
                Throw New ArgumentOutOfRangeException("NamaGroup", "NamaGroup can't be empty")
            End If
            _NmGroupRuang = Value
        End Set
    End Property

    ''' <summary>
    ''' There is no Null check here, so an unset user is SqlString.Null and reaches usrInsert or
    ''' usrUpdate as NULL.
    ''' </summary>
    Public Property UsrInsert() As SqlString
        Get
            Return _UsrInsert
        End Get
        Set(ByVal Value As SqlString)
            _UsrInsert = Value
        End Set
    End Property

    Public Property UsrUpdate() As SqlString
        Get
            Return _UsrUpdate
        End Get
        Set(ByVal Value As SqlString)
            _UsrUpdate = Value
        End Set
    End Property
    ''' <summary>
    ''' These timestamps are held for callers only, and no command in this class sends them.
    ''' </summary>
    Public Property TglInsert() As SqlDateTime
        Get
            Return _TglInsert
        End Get
        Set(ByVal Value As SqlDateTime)
            _TglInsert = Value
        End Set
    End Property


    Public Property TglUpdate() As SqlDateTime
        Get
            Return _TglUpdate
        End Get
        Set(ByVal Value As SqlDateTime)
            _TglUpdate = Value
        End Set
    End Property
#End Region
End Class
