' Carries one record of thirty-one values and writes twenty-five of them through the stored
' procedure sprs_datars_update. A caller sets the properties, then calls Update. Update builds one
' SqlCommand on the inherited _mainConnection and binds each field with an explicit SQL type and
' size. It then opens the connection, executes, and closes the connection in Finally. The
' twenty-five sent values are exactly those whose setters refuse null; the other six properties
' accept anything and are only stored and read. An exception inside Update is published through
' ExceptionManager and becomes a False result, not an exception for the caller.
#Region "Namespace Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

#End Region

''' <summary>
''' Gets ConnectionString and _mainConnection from BRInteractionBase and overrides its Update; no
''' read, insert or delete method is defined here.
''' </summary>
Public Class datars
    Inherits BRInteractionBase

#Region "Member Variables"
    ''' <summary>
    ''' Like every SqlString and SqlDateTime field here, it starts at its type's null default, so
    ''' Update sends SQL NULL for any of the twenty-five fields the caller never assigned.
    ''' </summary>
    Private _kdrs As SqlString
    Private _nmrs As SqlString
    Private _almrs1 As SqlString
    Private _almrs2 As SqlString
    Private _almrs3 As SqlString
    Private _noteleponrs1 As SqlString
    Private _noteleponrs2 As SqlString
    Private _noteleponrs3 As SqlString
    Private _nofaxrs As SqlString
    Private _kdposrs As SqlString
    Private _kotars As SqlString
    Private _kdpropinsi As SqlString
    Private _website As SqlString
    Private _email As SqlString
    Private _sandi As SqlString
    Private _nosuratizin As SqlString
    Private _noNPWP As SqlString
    ''' <summary>
    ''' The only date field; Update binds it as DateTime, while all the other sent fields are
    ''' strings.
    ''' </summary>
    Private _tglsuratizin As SqlDateTime
    Private _izinoleh As SqlString
    Private _sifatizin As SqlString
    Private _yayasan As SqlString
    Private _statusrs As SqlString
    Private _jnsrs As SqlString
    Private _klsrs As SqlString
    Private _direkturrs As SqlString
    ''' <summary>
    ''' Backing field of the kdapoteker property, whose name differs; this field and the three after
    ''' it are not among Update's parameters.
    ''' </summary>
    Private _kaapoteker As SqlString
    Private _noapotik As SqlString
    Private _kafarmasi As SqlString
    Private _kalogistik As SqlString
    ''' <summary>
    ''' Plain String fields, unlike the SqlString ones, so they can hold Nothing and have no
    ''' SqlTypes null state.
    ''' </summary>
    Private _healthcarelogo As String
    Private _productKey As String
#End Region


#Region "Class Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        MyBase.New()
        ' Only stores the string through the base class's ConnectionString property; nothing here
        ' opens a connection.
        Me.ConnectionString = strConnectionString
    End Sub

#End Region

#Region "Overloaded CRUD"

#Region "Overridden ADO Methods"

    Public Overrides Function Update() As Boolean
        Dim result As Boolean = False
        Dim cmd As New SqlCommand()

        'Assign main proc data
        cmd.CommandText = "sprs_datars_update"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        'Build sql parameters
        Try
            ' Size caps what is sent: SqlClient passes only the first Size characters of a longer
            ' input string, so a 12-character kdrs value reaches the procedure as its first 10.
            cmd.Parameters.Add(New SqlParameter("@kdrs", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdrs))

            ' The name and the three address lines share Char 50; for example, a 55-character
            ' address line loses its last 5 characters on the way out.
            cmd.Parameters.Add(New SqlParameter("@nmrs", SqlDbType.Char, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _nmrs))

            cmd.Parameters.Add(New SqlParameter("@almrs1", SqlDbType.Char, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _almrs1))

            cmd.Parameters.Add(New SqlParameter("@almrs2", SqlDbType.Char, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _almrs2))

            cmd.Parameters.Add(New SqlParameter("@almrs3", SqlDbType.Char, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _almrs3))

            ' The three phone numbers and the fax number are each limited to Char 20, so a
            ' 24-character number is sent as its first 20.
            cmd.Parameters.Add(New SqlParameter("@noteleponrs1", SqlDbType.Char, 20, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _noteleponrs1))

            cmd.Parameters.Add(New SqlParameter("@noteleponrs2", SqlDbType.Char, 20, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _noteleponrs2))

            cmd.Parameters.Add(New SqlParameter("@noteleponrs3", SqlDbType.Char, 20, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _noteleponrs3))

            cmd.Parameters.Add(New SqlParameter("@nofaxrs", SqlDbType.Char, 20, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _nofaxrs))

            ' Char 5 is the tightest limit in this command; a 6-character value is sent as its
            ' first 5.
            cmd.Parameters.Add(New SqlParameter("@kdposrs", SqlDbType.Char, 5, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdposrs))

            ' Char 30 here, and Char 10 for @kdpropinsi below, the same size as @kdrs.
            cmd.Parameters.Add(New SqlParameter("@kotars", SqlDbType.Char, 30, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kotars))

            cmd.Parameters.Add(New SqlParameter("@kdpropinsi", SqlDbType.Char, 10, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _kdpropinsi))

            cmd.Parameters.Add(New SqlParameter("@website", SqlDbType.Char, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _website))

            cmd.Parameters.Add(New SqlParameter("@email", SqlDbType.Char, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _email))

            ' From @sandi onward most text parameters are NVarChar rather than Char, so their
            ' values are sent unpadded and can keep Unicode characters.
            cmd.Parameters.Add(New SqlParameter("@sandi", SqlDbType.NVarChar, 225, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _sandi))

            cmd.Parameters.Add(New SqlParameter("@nosuratizin", SqlDbType.NVarChar, 30, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _nosuratizin))

            cmd.Parameters.Add(New SqlParameter("@noNPWP", SqlDbType.NVarChar, 30, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _noNPWP))

            ' Size 8, precision 23 and scale 3 are the figures SQL Server reports for its datetime
            ' type; the value is whatever tglsuratizin holds.
            cmd.Parameters.Add(New SqlParameter("@tglsuratizin", SqlDbType.DateTime, 8, ParameterDirection.Input, False, _
                                CType(23, Byte), CType(3, Byte), "", DataRowVersion.Proposed, _tglsuratizin))

            cmd.Parameters.Add(New SqlParameter("@izinoleh", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _izinoleh))

            cmd.Parameters.Add(New SqlParameter("@sifatizin", SqlDbType.NVarChar, 20, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _sifatizin))

            cmd.Parameters.Add(New SqlParameter("@yayasan", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _yayasan))

            ' The one Char parameter after @sandi, limited to 15 characters.
            cmd.Parameters.Add(New SqlParameter("@statusrs", SqlDbType.Char, 15, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _statusrs))

            cmd.Parameters.Add(New SqlParameter("@jnsrs", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _jnsrs))

            cmd.Parameters.Add(New SqlParameter("@klsrs", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _klsrs))

            cmd.Parameters.Add(New SqlParameter("@direkturrs", SqlDbType.NVarChar, 50, ParameterDirection.Input, False, _
                                CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _direkturrs))

            ' Opened only after every parameter is built, and closed in Finally whether or not
            ' ExecuteNonQuery throws, so the shared connection is never left open between calls.
            _mainConnection.Open()

            cmd.ExecuteNonQuery()

            ' Set only after ExecuteNonQuery returns; any exception skips this line and leaves the
            ' initial False.
            result = True

        Catch ex As Exception
            ' Published and not rethrown, so callers learn of a failure only through the False
            ' result.
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try

        Return result
    End Function

#End Region

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The setter throws ArgumentOutOfRangeException, not ArgumentNullException, on a null
    ''' SqlString; an empty but non-null string passes the check.
    ''' </summary>
    Public Property kdrs() As SqlString
        Get
            Return _kdrs
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdrs", "kdrs Can't be Null")
            Else
                _kdrs = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same null rule; the setter does not check length, so a value longer than 50 characters is
    ''' kept whole here and shortened only when Update sends it.
    ''' </summary>
    Public Property nmrs() As SqlString
        Get
            Return _nmrs
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nmrs", "nmrs Can't be Null")
            Else
                _nmrs = Value
            End If
        End Set
    End Property

    Public Property almrs1() As SqlString
        Get
            Return _almrs1
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("almrs1", "almrs1 Can't be Null")
            Else
                _almrs1 = Value
            End If
        End Set
    End Property

    Public Property almrs2() As SqlString
        Get
            Return _almrs2
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("almrs2", "almrs2 Can't be Null")
            Else
                _almrs2 = Value
            End If
        End Set
    End Property

    Public Property almrs3() As SqlString
        Get
            Return _almrs3
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("almrs3", "almrs3 Can't be Null")
            Else
                _almrs3 = Value
            End If
        End Set
    End Property

    Public Property noteleponrs1() As SqlString
        Get
            Return _noteleponrs1
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("noteleponrs1", "noteleponrs1 Can't be Null")
            Else
                _noteleponrs1 = Value
            End If
        End Set
    End Property

    Public Property noteleponrs2() As SqlString
        Get
            Return _noteleponrs2
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("noteleponrs2", "noteleponrs2 Can't be Null")
            Else
                _noteleponrs2 = Value
            End If
        End Set
    End Property

    Public Property noteleponrs3() As SqlString
        Get
            Return _noteleponrs3
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("noteleponrs3", "noteleponrs3 Can't be Null")
            Else
                _noteleponrs3 = Value
            End If
        End Set
    End Property

    Public Property nofaxrs() As SqlString
        Get
            Return _nofaxrs
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nofaxrs", "nofaxrs Can't be Null")
            Else
                _nofaxrs = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' A value longer than 5 characters is stored in full and cut to 5 only on send, so reading the
    ''' property back after Update still returns the full value.
    ''' </summary>
    Public Property kdposrs() As SqlString
        Get
            Return _kdposrs
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdposrs", "kdposrs Can't be Null")
            Else
                _kdposrs = Value
            End If
        End Set
    End Property

    Public Property kotars() As SqlString
        Get
            Return _kotars
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kotars", "kotars Can't be Null")
            Else
                _kotars = Value
            End If
        End Set
    End Property

    Public Property kdpropinsi() As SqlString
        Get
            Return _kdpropinsi
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdpropinsi", "kdpropinsi Can't be Null")
            Else
                _kdpropinsi = Value
            End If
        End Set
    End Property

    Public Property website() As SqlString
        Get
            Return _website
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("website", "website Can't be Null")
            Else
                _website = Value
            End If
        End Set
    End Property

    Public Property email() As SqlString
        Get
            Return _email
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("email", "email Can't be Null")
            Else
                _email = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Null is refused, but any non-null text is kept as given and sent as NVarChar 225.
    ''' </summary>
    Public Property sandi() As SqlString
        Get
            Return _sandi
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("sandi", "sandi Can't be Null")
            Else
                _sandi = Value
            End If
        End Set
    End Property

    Public Property nosuratizin() As SqlString
        Get
            Return _nosuratizin
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nosuratizin", "nosuratizin Can't be Null")
            Else
                _nosuratizin = Value
            End If
        End Set
    End Property

    Public Property noNPWP() As SqlString
        Get
            Return _noNPWP
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("noNPWP", "noNPWP Can't be Null")
            Else
                _noNPWP = Value
            End If
        End Set
    End Property

    Public Property tglsuratizin() As SqlDateTime
        Get
            Return _tglsuratizin
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("tglsuratizin", "tglsuratizin Can't be Null")
            Else
                _tglsuratizin = Value
            End If
        End Set
    End Property

    Public Property izinoleh() As SqlString
        Get
            Return _izinoleh
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("izinoleh", "izinoleh Can't be Null")
            Else
                _izinoleh = Value
            End If
        End Set
    End Property

    Public Property sifatizin() As SqlString
        Get
            Return _sifatizin
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("sifatizin", "sifatizin Can't be Null")
            Else
                _sifatizin = Value
            End If
        End Set
    End Property

    Public Property yayasan() As SqlString
        Get
            Return _yayasan
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("yayasan", "yayasan Can't be Null")
            Else
                _yayasan = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept in full here; Update sends at most its first 15 characters.
    ''' </summary>
    Public Property statusrs() As SqlString
        Get
            Return _statusrs
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("statusrs", "statusrs Can't be Null")
            Else
                _statusrs = Value
            End If
        End Set
    End Property

    Public Property jnsrs() As SqlString
        Get
            Return _jnsrs
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jnsrs", "jnsrs Can't be Null")
            Else
                _jnsrs = Value
            End If
        End Set
    End Property

    Public Property klsrs() As SqlString
        Get
            Return _klsrs
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("klsrs", "klsrs Can't be Null")
            Else
                _klsrs = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last of the twenty-five null-checked properties, and its field is the last parameter Update
    ''' binds.
    ''' </summary>
    Public Property direkturrs() As SqlString
        Get
            Return _direkturrs
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("direkturrs", "direkturrs Can't be Null")
            Else
                _direkturrs = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes _kaapoteker; unlike the properties above, it accepts a null SqlString, and
    ''' Update never sends it.
    ''' </summary>
    Public Property kdapoteker() As SqlString
        Get
            Return _kaapoteker
        End Get
        Set(ByVal Value As SqlString)
            _kaapoteker = Value
        End Set
    End Property

    ''' <summary>
    ''' No null check and not sent by Update, so the value exists only in this object.
    ''' </summary>
    Public Property noapotik() As SqlString
        Get
            Return _noapotik
        End Get
        Set(ByVal Value As SqlString)
            _noapotik = Value
        End Set
    End Property

    ''' <summary>
    ''' Same as noapotik: any value, including null, is stored and returned unchanged.
    ''' </summary>
    Public Property kafarmasi() As SqlString
        Get
            Return _kafarmasi
        End Get
        Set(ByVal Value As SqlString)
            _kafarmasi = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored and returned unchanged, with no null check and no part in Update.
    ''' </summary>
    Public Property kalogistik() As SqlString
        Get
            Return _kalogistik
        End Get
        Set(ByVal Value As SqlString)
            _kalogistik = Value
        End Set
    End Property

    ''' <summary>
    ''' Plain String with no check; Nothing and empty strings are both stored as given.
    ''' </summary>
    Public Property healthcarelogo() As String
        Get
            Return _healthcarelogo
        End Get
        Set(ByVal Value As String)
            _healthcarelogo = Value
        End Set
    End Property

    ''' <summary>
    ''' Like healthcarelogo, it is held only in this object and is not among Update's parameters.
    ''' </summary>
    Public Property ProductKey() As String
        Get
            Return _productKey
        End Get
        Set(ByVal Value As String)
            _productKey = Value
        End Set
    End Property

#End Region

End Class
