''' <summary>
''' Holds one user's profile fields, one user-to-module permission row and a template/new-user pair
''' as SQL-typed fields, and moves them to and from SQL Server stored procedures. Callers fill the
''' fields through the properties, whose setters reject SQL Null, and then call a method. Each
''' method builds a stored-procedure command from those fields or from its own arguments, runs it on
''' the inherited _mainConnection, and closes that connection in its Finally block. No exception
''' reaches the caller: it goes to ExceptionManager.Publish, and the method returns False or
''' Nothing. Because the single connection is opened and closed inside each call, calls on one
''' instance must run one after another and never overlap.
''' </summary>
Public Class UserAccounts
    Inherits BRInteractionBase

    ''' <summary>
    ''' This constructor assigns nothing, so ConnectionString keeps whatever value the base class
    ''' gives it until a caller sets it.
    ''' </summary>
    Public Sub New()
        ' Intentionally left blank
    End Sub

    ''' <summary>
    ''' The string is stored in the inherited ConnectionString. Every method below opens
    ''' _mainConnection, not this string, so the two must describe the same database for the calls
    ''' to reach it.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

#Region "    Data Member Declarations    " 

    ''' <summary>
    ''' A SqlString field that is never assigned holds SqlString.Null. The setters refuse Null, so
    ''' any field the caller skips still reaches the stored procedures as a SQL null, and once a
    ''' field is assigned it cannot go back to null.
    ''' </summary>
    Private _UserID As SqlTypes.SqlString
    ''' <summary>
    ''' Password travels as NVarChar(255) in Insert, Update and UpdatePassword. It is the only
    ''' profile field that UpdatePassword sends besides the user ID.
    ''' </summary>
    Private _Password As SqlTypes.SqlString
    Private _Username As SqlTypes.SqlString
    Private _jobTitle As SqlTypes.SqlString
    Private _workphone As SqlTypes.SqlString
    Private _homephone As SqlTypes.SqlString
    Private _fax As SqlTypes.SqlString
    Private _MobilePhone As SqlTypes.SqlString
    Private _email As SqlTypes.SqlString
    Private _department As SqlTypes.SqlString
    Private _managerName As SqlTypes.SqlString
    Private _assistantName As SqlTypes.SqlString
    ''' <summary>
    ''' _isEnable and _isAdmin start as SqlBoolean.Null until assigned. Insert and Update send them
    ''' as bit parameters, where True becomes 1 and False becomes 0.
    ''' </summary>
    Private _isEnable As SqlTypes.SqlBoolean
    Private _isAdmin As SqlTypes.SqlBoolean

    ''' <summary>
    ''' The fields from here to _FOP describe one user/module permission row. They are read only by
    ''' InsertUserModules, UpdateUserModules and, for _ModuleID, DeleteMtxUserModules.
    ''' </summary>
    Private _ModuleID As SqlTypes.SqlString
    Private _R_READ As SqlTypes.SqlBoolean
    Private _R_EDIT As SqlTypes.SqlBoolean
    Private _R_DELETE As SqlTypes.SqlBoolean
    Private _FOU As SqlTypes.SqlBoolean
    Private _FOD As SqlTypes.SqlBoolean
    Private _FOP As SqlTypes.SqlBoolean

    ''' <summary>
    ''' This pair is read only by ImportTemplateUserModules, which passes both as Char(10). Neither
    ''' field is touched by the profile methods, so setting them has no effect on Insert or Update.
    ''' </summary>
    Private _TemplateUser As SqlTypes.SqlString
    Private _NewUser As SqlTypes.SqlString

#End Region


#Region "    Class Property Declarations    "

    '************************************************************************************************************************
    '* Public Property UserIDProperty Procedure
    '***********************************************************************************************************************
    Public Property UserID() As SqlTypes.SqlString
        Get
            Return _UserID
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the UserID cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("userID", "UserID can't be NULL")

            ' A rejected value leaves the previous _UserID in place. Every command in this class
            ' that acts on the stored fields sends _UserID, as Char(10) in most of them and as
            ' Char(25) in Delete and DeleteMtxUserModules.
            _UserID = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property UserNameProperty Procedure
    '***********************************************************************************************************************
    Public Property UserName() As SqlTypes.SqlString
        Get
            Return _Username
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the UserName cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("userName", "UserName can't be NULL")

            ' The name is sent as NVarChar(50) by Insert and Update. With the explicit size,
            ' SqlClient truncates a longer input value to 50 characters before sending it.
            _Username = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property PasswordProperty Procedure
    '***********************************************************************************************************************
    Public Property Password() As SqlTypes.SqlString
        Get
            Return _Password
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the Password cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("Password", "Password can't be NULL")

            ' Only the setter's null check guards the value. Insert, Update and UpdatePassword
            ' then send it as NVarChar(255).
            _Password = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property jobTitleProperty Procedure
    '***********************************************************************************************************************
    Public Property jobTitle() As SqlTypes.SqlString
        Get
            Return _jobTitle
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the jobTitle cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("jobTitle", "jobTitle can't be NULL")

            ' jobTitle is declared as NVarChar(50) in the commands. For example, a 60-character
            ' title reaches the procedure as its first 50 characters.
            _jobTitle = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property workPhoneProperty Procedure
    '***********************************************************************************************************************
    Public Property workPhone() As SqlTypes.SqlString
        Get
            Return _workphone
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the workPhone cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("workPhone", "workPhone can't be NULL")

            ' The phone, fax and mobile fields are declared as NVarChar(20) in Insert and Update.
            ' A 25-character value such as an extension-laden number is cut to its first 20
            ' characters.
            _workphone = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property HomePhoneProperty Procedure
    '***********************************************************************************************************************
    Public Property HomePhone() As SqlTypes.SqlString
        Get
            Return _homephone
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the HomePhone cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("HomePhone", "HomePhone can't be NULL")

            ' Home phone maps to @homePhone, so the parameter name's casing differs from the
            ' field's.
            _homephone = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property faxProperty Procedure
    '***********************************************************************************************************************
    Public Property fax() As SqlTypes.SqlString
        Get
            Return _fax
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the fax cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("fax", "fax can't be NULL")

            ' The fax number is sent as @fax with NVarChar(20), the same limit as the phone
            ' fields.
            _fax = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property MobilePhoneProperty Procedure
    '***********************************************************************************************************************
    Public Property MobilePhone() As SqlTypes.SqlString
        Get
            Return _MobilePhone
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the MobilePhone cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("MobilePhone", "MobilePhone can't be NULL")

            ' The mobile number maps to @mobilePhone with NVarChar(20).
            _MobilePhone = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property emailProperty Procedure
    '***********************************************************************************************************************
    Public Property email() As SqlTypes.SqlString
        Get
            Return _email
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the email cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("email", "email can't be NULL")

            ' The email address is sent as NVarChar(50). The setter checks only for Null, so an
            ' empty SqlString is accepted and sent as an empty string, not as null.
            _email = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property departmentProperty Procedure
    '***********************************************************************************************************************
    Public Property department() As SqlTypes.SqlString
        Get
            Return _department
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the department cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("department", "department can't be NULL")

            ' Department, manager name and assistant name each go out as NVarChar(50) in Insert
            ' and Update.
            _department = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property managerNameProperty Procedure
    '***********************************************************************************************************************
    Public Property managerName() As SqlTypes.SqlString
        Get
            Return _managerName
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the managerName cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("managerName", "managerName can't be NULL")

            ' The manager name is a free-text NVarChar(50) value. Nothing here links it to another
            ' user record.
            _managerName = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property assistantNameProperty Procedure
    '***********************************************************************************************************************
    Public Property assistantName() As SqlTypes.SqlString
        Get
            Return _assistantName
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the assistantName cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("assistantName", "assistantName can't be NULL")

            ' The assistant name is sent as @assistantName, limited to 50 characters.
            _assistantName = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property isEnableProperty Procedure
    '************************************************************************************************************************
    Public Property isEnable() As SqlTypes.SqlBoolean
        Get
            Return _isEnable
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the isEnable cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("isEnable", "isEnable can't be NULL")

            ' A plain Boolean can be assigned here because SqlBoolean converts from Boolean
            ' implicitly. Reading .Value from the getter before any assignment throws
            ' SqlNullValueException, because the field still holds SqlBoolean.Null.
            _isEnable = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property isAdminProperty Procedure
    '************************************************************************************************************************
    Public Property isAdmin() As SqlTypes.SqlBoolean
        Get
            Return _isAdmin
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the isAdmin cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("isAdmin", "isAdmin can't be NULL")

            ' The flag is stored as given. It goes out as @isAdmin only from Insert and Update,
            ' and UpdatePassword does not change it.
            _isAdmin = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property ModuleIDProperty Procedure
    '***********************************************************************************************************************
    Public Property ModuleID() As SqlTypes.SqlString
        Get
            Return _ModuleID
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the ModuleID cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("ModuleID", "ModuleID can't be NULL")

            ' ModuleID is sent as Char(10) by InsertUserModules and UpdateUserModules but as
            ' Char(25) by DeleteMtxUserModules. Because Char is fixed width, the value reaches SQL
            ' Server padded with trailing spaces to the declared length.
            _ModuleID = Value
        End Set
    End Property


    '************************************************************************************************************************
    '* Public Property R_READProperty Procedure
    '************************************************************************************************************************
    Public Property R_READ() As SqlTypes.SqlBoolean
        Get
            Return _R_READ
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the R_READ cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("R_READ", "R_READ can't be NULL")

            ' The flag reaches the permission procedures as @Read. As with the other flags, an
            ' unassigned value goes out as a null bit.
            _R_READ = Value
        End Set
    End Property
    '************************************************************************************************************************
    '* Public Property R_EDITProperty Procedure
    '************************************************************************************************************************
    Public Property R_EDIT() As SqlTypes.SqlBoolean
        Get
            Return _R_EDIT
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the R_EDIT cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("R_EDIT", "R_EDIT can't be NULL")

            ' The flag is sent as @Edit in both InsertUserModules and UpdateUserModules.
            _R_EDIT = Value
        End Set
    End Property
    '************************************************************************************************************************
    '* Public Property R_DELETEProperty Procedure
    '************************************************************************************************************************
    Public Property R_DELETE() As SqlTypes.SqlBoolean
        Get
            Return _R_DELETE
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the R_DELETE cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("R_DELETE", "R_DELETE can't be NULL")

            ' The flag is sent as @Delete. It does not affect DeleteMtxUserModules, which sends
            ' only the user and module IDs.
            _R_DELETE = Value
        End Set
    End Property
    '************************************************************************************************************************
    '* Public Property FOUProperty Procedure
    '************************************************************************************************************************
    Public Property FOU() As SqlTypes.SqlBoolean
        Get
            Return _FOU
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the FOU cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("FOU", "FOU can't be NULL")

            ' The value is stored unchanged and sent as @Fou.
            _FOU = Value
        End Set
    End Property
    '************************************************************************************************************************
    '* Public Property FODProperty Procedure
    '************************************************************************************************************************
    Public Property FOD() As SqlTypes.SqlBoolean
        Get
            Return _FOD
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the FOD cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("FOD", "FOD can't be NULL")

            ' The value is stored unchanged and sent as @Fod.
            _FOD = Value
        End Set
    End Property
    '************************************************************************************************************************
    '* Public Property FOPProperty Procedure
    '************************************************************************************************************************
    Public Property FOP() As SqlTypes.SqlBoolean
        Get
            Return _FOP
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the FOP cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("FOP", "FOP can't be NULL")

            ' The value is stored unchanged and sent as @Fop.
            _FOP = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property TemplateUserProperty Procedure
    '***********************************************************************************************************************
    Public Property TemplateUser() As SqlTypes.SqlString
        Get
            Return _TemplateUser
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the TemplateUser cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("TemplateUser", "TemplateUser can't be NULL")

            ' The value is sent as @TemplateUser with Char(10) by ImportTemplateUserModules.
            _TemplateUser = Value
        End Set
    End Property

    '************************************************************************************************************************
    '* Public Property NewUserProperty Procedure
    '***********************************************************************************************************************
    Public Property NewUser() As SqlTypes.SqlString
        Get
            Return _NewUser
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' If the nValue parameter is null then throw an exceptoin 
            ' the NewUser cannot be null
            If Value.IsNull Then _
                Throw New ArgumentOutOfRangeException("NewUser", "NewUser can't be NULL")

            ' The value is sent as @NewUser with Char(10). It is separate from _UserID, so the
            ' import can target a user other than the one this instance holds.
            _NewUser = Value
        End Set
    End Property

#End Region

#Region "    Class Method Declarations    "

    '************************************************************************************************************************
    '* Public Insert Procedure
    '************************************************************************************************************************
    Public Overrides Function Insert() As Boolean
        ' Insert sends all fourteen profile fields to spu_Users_Insert in a single call. The
        ' result is True only if every step up to ExecuteNonQuery finishes without an exception.
        ' Otherwise the function's return variable is never assigned and keeps its default of
        ' False.
        Dim sqlCmd As New SqlClient.SqlCommand

        ' The bracketed, schema-qualified name is passed unchanged with
        ' CommandType.StoredProcedure. SqlClient therefore calls the procedure by name, and the
        ' parameter collection must match the procedure's parameters.
        sqlCmd.CommandText = "dbo.[spu_Users_Insert]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        ' The command borrows the shared connection without owning it. The Finally block disposes
        ' only the command and closes the connection, which leaves _mainConnection usable for the
        ' next call.
        sqlCmd.Connection = _mainConnection

        ' The parameters are added inside the Try, so a failure while building them is published
        ' and turned into False like a database error.
        Try
            ' The long SqlParameter overload takes name, type, size, direction, nullability,
            ' precision, scale, source column, row version and value. The source column and
            ' DataRowVersion only matter when a DataAdapter maps rows, so for this directly
            ' executed command the name, type, size and value decide what is sent.
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@UserID", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _UserID)) 
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Password", SqlDbType.NVarChar, 255, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _Password))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Username", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _Username))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@jobTitle", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _jobTitle))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@workPhone", SqlDbType.NVarChar, 20, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _workphone))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@homePhone", SqlDbType.NVarChar, 20, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _homephone))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fax", SqlDbType.NVarChar, 20, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _fax))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@mobilePhone", SqlDbType.NVarChar, 20, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _MobilePhone))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@email", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _email))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@department", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _department))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@managerName", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _managerName))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@assistantName", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _assistantName))
            ' The bit parameters pass precision 1 and size 1. The SqlBoolean value decides the
            ' bit: True gives 1, False gives 0, and an unset field gives null.
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@isEnable", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _isEnable))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@isAdmin", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _isAdmin))

            ' Open throws InvalidOperationException if _mainConnection is already open. For
            ' example, a second call that starts on this instance while the first is still running
            ' would fail here and return False.
            _mainConnection.Open()
            ' The affected-row count returned by ExecuteNonQuery is discarded. A procedure that
            ' changes no rows still lets Insert report True.
            sqlCmd.ExecuteNonQuery()

            ' This line is reached only after ExecuteNonQuery returns normally, so True means "no
            ' exception", not "one row inserted".
            Insert = True

        Catch ex As System.Exception
            ' The exception is handed to ExceptionManager.Publish and not rethrown. Callers must
            ' check the returned Boolean to learn about a failure.
            ExceptionManager.Publish(ex)
        Finally
            ' Closing runs on success and failure alike. If Open itself failed, Close on a
            ' connection that was never opened does not throw, so the Finally block still reaches
            ' Dispose.
            _mainConnection.Close()
            sqlCmd.Dispose()
        End Try

    End Function
    '************************************************************************************************************************
    '* Public Insert Procedure
    '************************************************************************************************************************
    Public Function InsertUserModules() As Boolean
        ' InsertUserModules adds one permission row for _UserID and _ModuleID with six flags
        ' through spu_UserModules_Insert. It follows the same open, execute, publish and close
        ' pattern as Insert and returns False on any exception.
        Dim sqlCmd As New SqlClient.SqlCommand

        sqlCmd.CommandText = "dbo.[spu_UserModules_Insert]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlCmd.Connection = _mainConnection

        Try

            ' The user ID and module ID are both sent as Char(10). Together they identify the
            ' permission row that the procedure creates.
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@UserID", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _UserID))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ModuleID", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _ModuleID))
            ' Three of the permission flags are mapped here from field names to shorter parameter
            ' names: _R_READ to @Read, _R_EDIT to @Edit and _R_DELETE to @Delete.
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Read", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _R_READ))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Edit", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _R_EDIT))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Delete", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _R_DELETE))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Fou", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _FOU))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Fod", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _FOD))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Fop", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _FOP))

            _mainConnection.Open()
            sqlCmd.ExecuteNonQuery()

            ' The result becomes True only after the procedure call returns. A duplicate row
            ' rejected by the database surfaces as a published exception and a False result.
            InsertUserModules = True

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
        End Try

    End Function
    '************************************************************************************************************************
    '* Public Update Procedure
    '************************************************************************************************************************
    Public Overrides Function Update() As Boolean
        ' Update sends the same fourteen parameters as Insert, in the same order, to
        ' spu_Users_UpdateAll. Every profile column is therefore rewritten from the current
        ' fields, and any field left unset goes out as null.
        Dim sqlCmd As New SqlClient.SqlCommand

        ' This is a different procedure from spu_Users_Update, which UpdatePassword calls with
        ' only two parameters. The two must not be swapped, because their parameter lists differ.
        sqlCmd.CommandText = "dbo.[spu_Users_UpdateAll]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlCmd.Connection = _mainConnection

        Try
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@UserID", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _UserID)) 
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Password", SqlDbType.NVarChar, 255, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _Password))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Username", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _Username))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@jobTitle", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _jobTitle))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@workPhone", SqlDbType.NVarChar, 20, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _workphone))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@homePhone", SqlDbType.NVarChar, 20, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _homephone))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@fax", SqlDbType.NVarChar, 20, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _fax))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@mobilePhone", SqlDbType.NVarChar, 20, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _MobilePhone))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@email", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _email))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@department", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _department))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@managerName", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _managerName))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@assistantName", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _assistantName))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@isEnable", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _isEnable))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@isAdmin", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _isAdmin))


            _mainConnection.Open()
            sqlCmd.ExecuteNonQuery()

            ' True here again means only that ExecuteNonQuery raised nothing. An unknown _UserID
            ' that matches no row still yields True.
            Update = True

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
        End Try

    End Function
    '************************************************************************************************************************
    '* Public Update Procedure
    '************************************************************************************************************************
    Public Function UpdateUserModules() As Boolean
        ' UpdateUserModules sends the same eight parameters as InsertUserModules to
        ' spu_UserModules_Update. The pair of _UserID and _ModuleID selects which permission row
        ' the procedure changes.
        Dim sqlCmd As New SqlClient.SqlCommand

        sqlCmd.CommandText = "dbo.[spu_UserModules_Update]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlCmd.Connection = _mainConnection

        Try

            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@UserID", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _UserID))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ModuleID", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _ModuleID))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Read", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _R_READ))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Edit", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _R_EDIT))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Delete", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _R_DELETE))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Fou", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _FOU))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Fod", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _FOD))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Fop", SqlDbType.Bit, 1, ParameterDirection.Input, False, CType(1, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _FOP))

            _mainConnection.Open()
            sqlCmd.ExecuteNonQuery()

            ' The procedure's own result or row count is not read, so True reports only that the
            ' call completed without an exception.
            UpdateUserModules = True

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
        End Try

    End Function
    '************************************************************************************************************************
    '* Public Update Procedure
    '************************************************************************************************************************
    Public Function UpdatePassword() As Boolean
        ' UpdatePassword changes the password for _UserID alone by calling spu_Users_Update with
        ' two parameters. Only _UserID and _Password need to be set, and the other profile fields
        ' are not sent.
        Dim sqlCmd As New SqlClient.SqlCommand

        sqlCmd.CommandText = "dbo.[spu_Users_Update]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlCmd.Connection = _mainConnection

        Try
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@UserID", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _UserID))
            ' The password uses the same NVarChar(255) declaration as Insert and Update, so a
            ' value that fits there also fits here.
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@Password", SqlDbType.NVarChar, 255, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _Password))

            _mainConnection.Open()
            sqlCmd.ExecuteNonQuery()

            UpdatePassword = True

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
        End Try

    End Function   
    '************************************************************************************************************************
    '* Public Delete Procedure
    '************************************************************************************************************************
    Public Overrides Function Delete() As Boolean
        ' Delete removes the user identified by _UserID through spu_Users_delete. It returns True
        ' when the call raises no exception, whether or not a row existed.
        Dim sqlCmd As New SqlClient.SqlCommand

        sqlCmd.CommandText = "dbo.[spu_Users_delete]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlCmd.Connection = _mainConnection

        Try
            ' Here @userID is declared as Char(25) rather than Char(10). A 10-character ID such as
            ' "ABCDEFGHIJ" is therefore sent padded with spaces to 25 characters.
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@userID", SqlDbType.Char, 25, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _UserID))

            _mainConnection.Open()
            sqlCmd.ExecuteNonQuery()

            Delete = True

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
        End Try

    End Function
    '************************************************************************************************************************
    '* Public Delete Procedure
    '************************************************************************************************************************
    Public Function DeleteMtxUserModules() As Boolean
        ' DeleteMtxUserModules removes the permission row for the pair of _UserID and _ModuleID
        ' through spu_UserModules_delete. Both fields must already be set, or null values go to
        ' the procedure.
        Dim sqlCmd As New SqlClient.SqlCommand

        sqlCmd.CommandText = "dbo.[spu_UserModules_delete]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlCmd.Connection = _mainConnection

        Try
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@userID", SqlDbType.Char, 25, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _UserID))
            ' ModuleID is also declared as Char(25) in this command, unlike the Char(10) used by
            ' the insert and update methods.
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@ModuleID", SqlDbType.Char, 25, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _ModuleID))

            _mainConnection.Open()
            sqlCmd.ExecuteNonQuery()

            DeleteMtxUserModules = True

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
        End Try

    End Function
    '************************************************************************************************************************
    '* Public SelectAll Procedure
    '************************************************************************************************************************
    Public Overrides Function SelectAll() As DataTable
        ' SelectAll fills a new DataTable named "Users" with every row that spu_Users_SelectAll
        ' returns and hands that table to the caller. If anything throws, the exception is
        ' published and the function returns Nothing.
        Dim sqlCmd As New SqlClient.SqlCommand
        Dim sqlDat As SqlClient.SqlDataAdapter
        ' The table is created before the Try, but it is assigned to the result only after Fill
        ' succeeds. A partly filled table is never returned.
        Dim dtb As New DataTable("Users")

        sqlCmd.CommandText = "dbo.[spu_Users_SelectAll]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        ' The adapter keeps a reference to this command object, so setting the Connection on the
        ' next line still applies to the command that the adapter runs.
        sqlDat = New SqlClient.SqlDataAdapter(sqlCmd)

        sqlCmd.Connection = _mainConnection


        Try
            _mainConnection.Open()
            ' Fill can open a closed connection on its own, but here the connection is opened
            ' explicitly first. Fill leaves an already open connection open, so the Finally block
            ' is what closes it.
            sqlDat.Fill(dtb)

            ' On success the caller receives the filled table. On failure this assignment is
            ' skipped and the result stays Nothing, so callers must check for Nothing before using
            ' the table.
            SelectAll = dtb

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
            ' The adapter is disposed after the command. The returned DataTable holds its own copy
            ' of the rows and stays usable after both are disposed.
            sqlDat.Dispose()
        End Try
    End Function
    '************************************************************************************************************************
    '* Public SelectAll Procedure
    '************************************************************************************************************************
    Public Function SelectDistinctAPP() As DataTable
        ' SelectDistinctAPP returns the rows of spu_SelectDistinctAPP in a table named "modules".
        ' It takes no parameters and reads no fields, so it works on a fresh instance.
        Dim sqlCmd As New SqlClient.SqlCommand
        Dim sqlDat As SqlClient.SqlDataAdapter
        Dim dtb As New DataTable("modules")

        ' Unlike the other commands, this name has no "dbo." prefix or brackets. SQL Server
        ' resolves it against the default schema of the connection's login.
        sqlCmd.CommandText = "spu_SelectDistinctAPP"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlDat = New SqlClient.SqlDataAdapter(sqlCmd)

        sqlCmd.Connection = _mainConnection


        Try
            _mainConnection.Open()
            sqlDat.Fill(dtb)

            ' The result is the filled table, or Nothing if opening the connection or filling the
            ' table threw.
            SelectDistinctAPP = dtb

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
            sqlDat.Dispose()
        End Try
    End Function
    '************************************************************************************************************************
    '* Public SelectAll Procedure
    '************************************************************************************************************************
    Public Function mtxUserModules_SelectModulesExMtx(ByVal UserID As String, ByVal App As String) As DataTable
        ' This method reads no fields. It takes the user ID and application code as arguments,
        ' sends them to spu_UserModules_SelectModulesExMatrix and returns the rows in a table
        ' named "mtx".
        Dim sqlCmd As New SqlClient.SqlCommand
        Dim sqlDat As SqlClient.SqlDataAdapter
        Dim dtb As New DataTable("mtx")

        sqlCmd.CommandText = "[dbo].[spu_UserModules_SelectModulesExMatrix]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlDat = New SqlClient.SqlDataAdapter(sqlCmd)

        sqlCmd.Connection = _mainConnection


        Try
            ' Both arguments are declared as Char(10). A longer string is truncated to 10
            ' characters and a shorter one is padded by the Char type. For example, "APP" reaches
            ' the procedure as "APP" followed by seven spaces.
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@UserID", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, UserID))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@App", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, App))
            _mainConnection.Open()
            sqlDat.Fill(dtb)

            ' The result is assigned only after Fill returns, so the caller receives either a
            ' complete table or Nothing.
            mtxUserModules_SelectModulesExMtx = dtb

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
            sqlDat.Dispose()
        End Try
    End Function
    '************************************************************************************************************************
    '* Public SelectAll Procedure
    '************************************************************************************************************************
    Public Function mtxUserModules_SelectModulesInMtx(ByVal UserID As String, ByVal App As String) As DataTable
        ' This method has the same shape as the previous one but calls
        ' spu_UserModules_SelectModulesInMatrix. Its result table is also named "mtx", so callers
        ' that merge both results into one DataSet need to rename one of them.
        Dim sqlCmd As New SqlClient.SqlCommand
        Dim sqlDat As SqlClient.SqlDataAdapter
        Dim dtb As New DataTable("mtx")

        sqlCmd.CommandText = "[dbo].[spu_UserModules_SelectModulesInMatrix]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlDat = New SqlClient.SqlDataAdapter(sqlCmd)

        sqlCmd.Connection = _mainConnection


        Try
            ' The arguments are sent exactly as in the Ex method: Char(10) each, taken from the
            ' parameters and not from _UserID.
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@UserID", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, UserID))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@App", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, App))
            _mainConnection.Open()
            sqlDat.Fill(dtb)

            mtxUserModules_SelectModulesInMtx = dtb

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
            sqlDat.Dispose()
        End Try
    End Function
    '************************************************************************************************************************
    '* Public Import Procedure
    '************************************************************************************************************************
    Public Function ImportTemplateUserModules() As Boolean
        ' ImportTemplateUserModules passes _TemplateUser and _NewUser to
        ' spu_Users_ImportUserModules. True again reports only that the procedure ran without
        ' raising an exception.
        Dim sqlCmd As New SqlClient.SqlCommand

        sqlCmd.CommandText = "dbo.[spu_Users_ImportUserModules]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlCmd.Connection = _mainConnection

        Try
            ' Both IDs use Char(10), the same width as @UserID in the user and module commands, so
            ' an ID that fits there fits here.
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@TemplateUser", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _TemplateUser))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@NewUser", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, _NewUser))

            _mainConnection.Open()
            sqlCmd.ExecuteNonQuery()

            ImportTemplateUserModules = True

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
        End Try

    End Function
    '************************************************************************************************************************
    '* Public SelectAll Procedure
    '************************************************************************************************************************
    Public Function Authorization_SelectByUserIDAPP(ByVal UserID As String, ByVal App As String) As DataTable
        ' Authorization_SelectByUserIDAPP returns the rows of spu_UserModules_SelectByUserIDAPP
        ' for the given user and application. It uses its arguments, not the instance fields.
        Dim sqlCmd As New SqlClient.SqlCommand
        Dim sqlDat As SqlClient.SqlDataAdapter
        ' This table is created without a name, so its TableName is empty, unlike the named tables
        ' in the other select methods.
        Dim dtb As New DataTable

        sqlCmd.CommandText = "[dbo].[spu_UserModules_SelectByUserIDAPP]"
        sqlCmd.CommandType = CommandType.StoredProcedure

        sqlDat = New SqlClient.SqlDataAdapter(sqlCmd)

        sqlCmd.Connection = _mainConnection


        Try
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@UserID", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, UserID))
            sqlCmd.Parameters.Add(New SqlClient.SqlParameter("@App", SqlDbType.Char, 10, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", System.Data.DataRowVersion.Proposed, App))
            _mainConnection.Open()
            sqlDat.Fill(dtb)

            ' On success the caller gets the filled table. If the connection or the procedure
            ' fails, the exception is published and the function returns Nothing.
            Authorization_SelectByUserIDAPP = dtb

        Catch ex As System.Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            sqlCmd.Dispose()
            sqlDat.Dispose()
        End Try
    End Function

#End Region

End Class
