' Represents one record of the sprm_tindakanPenunjang procedures as plain .NET fields and moves it
' to and from SQL Server through those stored procedures. Its key is a string counter the caller
' supplies: set Tglinsert, read NewCounter, store the result in Counter, then call Insert;
' SelectOne, Update and Delete later find the row by the same Counter. SelectOne also copies the
' found row back into the fields, so the properties can be edited and sent with Update. Each
' method opens the shared _mainConnection for one call and closes it in Finally, and exceptions
' are published instead of thrown, leaving False or Nothing as the result.
Imports System
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports DRAVANIX.SystemFrameWork

Public Class TindakkanPenunjang
    Inherits BRInteractionBase
#Region "Constructor"
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Runs the parameterless base constructor implicitly, then assigns ConnectionString for the
    ''' _mainConnection used by every command here.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub
#End Region

#Region "Generated Properties"
    ''' <summary>
    ''' These String and Date fields have no null state. A String left as Nothing gives its
    ''' parameter a null Value, which SqlClient treats as not supplied, and a Date left at its
    ''' default lies below the SQL datetime minimum and makes execution fail; set every field a
    ''' command sends before calling it.
    ''' </summary>
    Private _app, _kdpmedis, _kdtindakan, _kddokter, _noreg, _kdaktiva, _usrupdate, _usrinsert As String
    Private _jammulaitindakan, _jamakhirtindakan As String
    Private _tglmulaitindakan, _tglakhirtindakan, _tglupdate, _tglinsert As Date
    Private _qtytindakan, _qtyaktiva As Integer

    ''' <summary>
    ''' Key sent by Insert, Update, Delete and SelectOne; values from NewCounter are six date digits
    ''' followed by a four-digit sequence.
    ''' </summary>
    Private _counter As String
#End Region

    Public Overrides Function Insert() As Boolean
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "sprm_tindakanPenunjang_insert"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@counter", _counter)
            cmd.Parameters.Add("@app", _app)
            cmd.Parameters.Add("@kdpmedis", _kdpmedis)
            cmd.Parameters.Add("@noreg", _noreg)
            cmd.Parameters.Add("@kddokter", _kddokter)
            cmd.Parameters.Add("@kdtindakan", _kdtindakan)
            cmd.Parameters.Add("@qtytindakan", _qtytindakan)
            cmd.Parameters.Add("@kdaktiva", _kdaktiva)
            cmd.Parameters.Add("@qtyaktiva", _qtyaktiva)
            cmd.Parameters.Add("@tglmulaitindakan", _tglmulaitindakan)
            cmd.Parameters.Add("@tglakhirtindakan", _tglakhirtindakan)
            cmd.Parameters.Add("@jammulaitindakan", _jammulaitindakan)
            cmd.Parameters.Add("@jamakhirtindakan", _jamakhirtindakan)
            cmd.Parameters.Add("@usrinsert", _usrinsert)
            cmd.Parameters.Add("@usrupdate", _usrupdate)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True

        Catch exp As Exception
            ' After publishing, control reaches End Function with no Return, so the result is
            ' False; the same holds for Update and Delete.
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try

    End Function

    Public Overrides Function Update() As Boolean
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "sprm_tindakanPenunjang_update"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@counter", _counter)
            cmd.Parameters.Add("@app", _app)
            cmd.Parameters.Add("@kdpmedis", _kdpmedis)
            cmd.Parameters.Add("@noreg", _noreg)
            cmd.Parameters.Add("@kddokter", _kddokter)
            cmd.Parameters.Add("@kdtindakan", _kdtindakan)
            cmd.Parameters.Add("@qtytindakan", _qtytindakan)
            cmd.Parameters.Add("@kdaktiva", _kdaktiva)
            cmd.Parameters.Add("@qtyaktiva", _qtyaktiva)
            cmd.Parameters.Add("@tglmulaitindakan", _tglmulaitindakan)
            cmd.Parameters.Add("@tglakhirtindakan", _tglakhirtindakan)
            cmd.Parameters.Add("@jammulaitindakan", _jammulaitindakan)
            cmd.Parameters.Add("@jamakhirtindakan", _jamakhirtindakan)
            cmd.Parameters.Add("@usrupdate", _usrupdate)

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True

        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Removes the row keyed by _counter; no other field is sent.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "sprm_tindakanPenunjang_delete"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@counter", _counter)
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True

        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Filters by both _app and _noreg, so both must be set first. The returned table's TableName
    ''' is sprm_tindakanPenunjang_SelectByNoReg; no match gives an empty table and a failure gives
    ''' Nothing.
    ''' </summary>
    Public Function SelectByNoRegApp() As DataTable
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "sprm_tindakanPenunjang_SelectByNoRegApp"
        cmd.CommandType = CommandType.StoredProcedure

        Dim myData As New DataTable("sprm_tindakanPenunjang_SelectByNoReg")
        Dim sqlDA As New SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.Add("@app", _app)
            cmd.Parameters.Add("@noreg", _noreg)
            _mainConnection.Open()
            sqlDA.Fill(myData)
            Return myData
        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlDA.Dispose()
        End Try
    End Function

    Public Overrides Function SelectAll() As DataTable
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "sprm_tindakanPenunjang_selectall"
        cmd.CommandType = CommandType.StoredProcedure

        Dim myData As New DataTable("sprm_tindakanPenunjang_selectall")
        Dim sqlDA As New SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection
        Try
            _mainConnection.Open()
            sqlDA.Fill(myData)
            Return myData
        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlDA.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads the row keyed by _counter and, when at least one row comes back, copies the first
    ''' row's columns into the fields so the properties describe the stored record; _counter itself
    ''' is not reassigned. With no row the fields keep their earlier values and an empty table is
    ''' returned.
    ''' </summary>
    Public Overrides Function SelectOne(Optional ByVal recStatus As DRAVANIXRecStatus = DRAVANIXRecStatus.CurrentRecord) As DataTable
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "sprm_tindakanPenunjang_SelectOne"
        cmd.CommandType = CommandType.StoredProcedure

        Dim myData As New DataTable("sprm_tindakanPenunjang_SelectOne")
        Dim sqlDA As New SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.Add("@counter", _counter)
            _mainConnection.Open()
            sqlDA.Fill(myData)

            If myData.Rows.Count > 0 Then
                ' Each column is converted implicitly to its field's type. If one conversion
                ' throws, the fields assigned before it stay overwritten, later ones keep their
                ' old values, the exception is published and the method returns Nothing.
                _noreg = myData.Rows(0)("noreg")
                _app = myData.Rows(0)("app")
                _kdpmedis = myData.Rows(0)("kdpmedis")
                _kdtindakan = myData.Rows(0)("kdtindakan")
                _qtytindakan = myData.Rows(0)("qtytindakan")
                _tglmulaitindakan = myData.Rows(0)("tglmulaitindakan")
                _tglakhirtindakan = myData.Rows(0)("tglakhirtindakan")
                _kddokter = myData.Rows(0)("kddokter")
                _jammulaitindakan = myData.Rows(0)("jammulaitindakan")
                _jamakhirtindakan = myData.Rows(0)("jamakhirtindakan")
                _kdaktiva = myData.Rows(0)("kdaktiva")
                _qtyaktiva = myData.Rows(0)("qtyaktiva")
                _tglupdate = myData.Rows(0)("tglupdate")
                _tglinsert = myData.Rows(0)("tglinsert")
                _usrupdate = myData.Rows(0)("usrupdate")
                _usrinsert = myData.Rows(0)("usrinsert")
            End If
            Return myData
        Catch exp As Exception
            ExceptionManager.Publish(exp)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlDA.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Computes the next key without storing it in Counter, querying
    ''' sprm_tindakanPenunjang_MaxCounter again on every read. The prefix is Tglinsert formatted as
    ''' yyMMdd, so Tglinsert must be set first; the suffix is the last four characters of CounterMax
    ''' plus one. No row from the procedure, or an exception, makes the property return Nothing.
    ''' </summary>
    Public ReadOnly Property NewCounter() As String
        Get
            Dim strNewCounter As String

            Dim cmd As SqlCommand = New SqlCommand
            cmd.CommandText = "sprm_tindakanPenunjang_MaxCounter"
            cmd.CommandType = CommandType.StoredProcedure

            Dim myData As New DataTable("MaxCounter")
            Dim sqlDA As New SqlDataAdapter(cmd)

            cmd.Connection = _mainConnection
            Try
                _mainConnection.Open()
                sqlDA.Fill(myData)

                If myData.Rows.Count > 0 Then
                    Dim strNumber As String
                    ' A CounterMax that is blank after trimming takes the Else branch, which
                    ' starts the sequence at 0001.
                    strNumber = ProcessNull.GetString(myData.Rows(0)("CounterMax"))
                    If Len(Trim(strNumber)) > 0 Then
                        ' Example: a CounterMax ending in 0041 gives 41 plus 1, which the format
                        ' 0### pads to 0042 after the six date digits. The leftmost 0 forces four
                        ' digits, but 9999 plus one formats as 10000, a five-digit suffix. Last
                        ' four characters that are not numeric make CInt throw, so the property
                        ' returns Nothing.
                        strNewCounter = (Format(_tglinsert, "yyMMdd") & _
                                    Format(CInt(Right(strNumber.Trim, 4)) + 1, "0###"))
                    Else
                        strNewCounter = (Format(_tglinsert, "yyMMdd") & _
                                    Format(1, "0###"))
                    End If
                    Return strNewCounter
                End If
            Catch exp As Exception
                ExceptionManager.Publish(exp)
            Finally
                _mainConnection.Close()
                cmd.Dispose()
                sqlDA.Dispose()
            End Try
        End Get
    End Property

#Region "retrieve data"

    ''' <summary>
    ''' Set it from NewCounter before Insert, or to an existing key before SelectOne, Update or
    ''' Delete.
    ''' </summary>
    Public Property Counter() As String
        Get
            Return _counter
        End Get
        Set(ByVal Value As String)
            _counter = Value
        End Set
    End Property

    Public Property noreg() As String
        Get
            Return _noreg
        End Get
        Set(ByVal Value As String)
            _noreg = Value
        End Set
    End Property

    Public Property app() As String
        Get
            Return _app
        End Get
        Set(ByVal Value As String)
            _app = Value
        End Set
    End Property

    Public Property kdpmedis() As String
        Get
            Return _kdpmedis
        End Get
        Set(ByVal Value As String)
            _kdpmedis = Value
        End Set
    End Property

    Public Property kdtindakan() As String
        Get
            Return _kdtindakan
        End Get
        Set(ByVal Value As String)
            _kdtindakan = Value
        End Set
    End Property

    Public Property qtytindakan() As Integer
        Get
            Return _qtytindakan
        End Get
        Set(ByVal Value As Integer)
            _qtytindakan = Value
        End Set
    End Property


    Public Property kddokter() As String
        Get
            Return _kddokter
        End Get
        Set(ByVal Value As String)
            _kddokter = Value
        End Set
    End Property

    Public Property tglmulaitindakan() As Date
        Get
            Return _tglmulaitindakan
        End Get
        Set(ByVal Value As Date)
            _tglmulaitindakan = Value
        End Set
    End Property

    Public Property tglakhirtindakan() As Date
        Get
            Return _tglakhirtindakan
        End Get
        Set(ByVal Value As Date)
            _tglakhirtindakan = Value
        End Set
    End Property

    Public Property jammulaitindakan() As String
        Get
            Return _jammulaitindakan
        End Get
        Set(ByVal Value As String)
            _jammulaitindakan = Value
        End Set
    End Property

    Public Property jamakhirtindakan() As String
        Get
            Return _jamakhirtindakan
        End Get
        Set(ByVal Value As String)
            _jamakhirtindakan = Value
        End Set
    End Property

    Public Property kdaktiva() As String
        Get
            Return _kdaktiva
        End Get
        Set(ByVal Value As String)
            _kdaktiva = Value
        End Set
    End Property

    Public Property qtyaktiva() As Integer
        Get
            Return _qtyaktiva
        End Get
        Set(ByVal Value As Integer)
            _qtyaktiva = Value
        End Set
    End Property

    Public Property Tglupdate() As Date
        Get
            Return _tglupdate
        End Get
        Set(ByVal Value As Date)
            _tglupdate = Value
        End Set
    End Property

    ''' <summary>
    ''' Supplies the yyMMdd prefix read by NewCounter and is overwritten by SelectOne with the
    ''' stored insert date; Insert itself does not send it.
    ''' </summary>
    Public Property Tglinsert() As Date
        Get
            Return _tglinsert
        End Get
        Set(ByVal Value As Date)
            _tglinsert = Value
        End Set
    End Property

    Public Property Usrupdate() As String
        Get
            Return _usrupdate
        End Get
        Set(ByVal Value As String)
            _usrupdate = Value
        End Set
    End Property

    Public Property Usrinsert() As String
        Get
            Return _usrinsert
        End Get
        Set(ByVal Value As String)
            _usrinsert = Value
        End Set
    End Property

#End Region
End Class
