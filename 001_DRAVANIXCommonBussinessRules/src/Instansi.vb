Imports System
Imports System.Data
Imports System.Data.SqlClient
''' <summary>
''' Partner institution record, such as an insurer or a company, holding contract, discount, markup,
''' administration-fee and service-fee settings. Every value is kept in a SqlTypes field so it can
''' represent a database NULL. Most setters still refuse NULL, so NULL only appears for values that
''' have never been assigned.
''' </summary>
Public Class Instansi
    Inherits BRInteractionBase


#Region "Private Variables"
    ''' <summary>
    ''' None of these fields is initialised here. Until a setter runs, each SqlTypes field holds its
    ''' default, which reads as Null (IsNull = True). Code that reads these properties before
    ''' loading or assigning them must check IsNull first.
    ''' </summary>
    Private _isAdmPersen As SqlTypes.SqlBoolean
    ''' <summary>
    ''' The SqlBoolean fields from here to _jasatotal are only stored by their setters and passed on
    ''' by Execute, each under a parameter of the same name in lower case. No method in this class
    ''' reads them to make a decision, so what each flag means is left to the stored procedures that
    ''' receive it.
    ''' </summary>
    Private _jaminobatrj As SqlTypes.SqlBoolean
    Private _blacklist As SqlTypes.SqlBoolean
    Private _kontrakRJ As SqlTypes.SqlBoolean
    Private _isBiayaAdm As SqlTypes.SqlBoolean
    Private _isAdmGlobal As SqlTypes.SqlBoolean
    Private _jaminobat As SqlTypes.SqlBoolean
    Private _jaminselisih As SqlTypes.SqlBoolean
    Private _discall As SqlTypes.SqlBoolean
    Private _aktif As SqlTypes.SqlBoolean
    Private _kontrakRI As SqlTypes.SqlBoolean
    Private _kontrakRD As SqlTypes.SqlBoolean
    Private _kontrakMD As SqlTypes.SqlBoolean
    Private _afterDisc As SqlTypes.SqlBoolean
    Private _jatahkls As SqlTypes.SqlBoolean
    Private _kontrakMCU As SqlTypes.SqlBoolean
    Private _kontrakBersalin As SqlTypes.SqlBoolean
    Private _kontrakGigi As SqlTypes.SqlBoolean
    Private _jaminRI As SqlTypes.SqlBoolean
    Private _jaminRJ As SqlTypes.SqlBoolean
    Private _jaminRd As SqlTypes.SqlBoolean
    Private _jaminMd As SqlTypes.SqlBoolean
    Private _JaminMCU As SqlTypes.SqlBoolean
    Private _jaminobatRd As SqlTypes.SqlBoolean
    Private _jaminobatMd As SqlTypes.SqlBoolean
    Private _jasatotal As SqlTypes.SqlBoolean
    ''' <summary>
    ''' For the SqlString fields, the setters refuse Null but check nothing else. Length, format and
    ''' content are not validated, so any non-Null text is stored as given and sent unchanged on the
    ''' next Insert or Update.
    ''' </summary>
    Private _kecamatan As SqlTypes.SqlString
    Private _dati2 As SqlTypes.SqlString
    Private _kdpos As SqlTypes.SqlString
    Private _kelurahan As SqlTypes.SqlString
    Private _almtinstansi2 As SqlTypes.SqlString
    Private _kdofficer As SqlTypes.SqlString
    Private _kdtipe As SqlTypes.SqlString
    Private _contactperson2 As SqlTypes.SqlString
    Private _kdinstansi As SqlTypes.SqlString
    Private _almtinstansi As SqlTypes.SqlString
    Private _nokontrak As SqlTypes.SqlString
    Private _ringkasan As SqlTypes.SqlString
    Private _kdjntarif As SqlTypes.SqlString
    Private _tipetr As SqlTypes.SqlString
    Private _nohpcperson As SqlTypes.SqlString
    Private _kdmarkupRI As SqlTypes.SqlString
    Private _kdmarkupRJ As SqlTypes.SqlString
    Private _kdmarkupRD As SqlTypes.SqlString
    Private _kdmarkupMD As SqlTypes.SqlString
    Private _kdinstansiHD As SqlTypes.SqlString
    ''' <summary>
    ''' These three fields are SqlDateTime, which cannot hold dates before the year 1753. A Date
    ''' earlier than that throws SqlTypeException while it is being converted to SqlDateTime, before
    ''' the property setter even runs.
    ''' </summary>
    Private _tglakhir As SqlTypes.SqlDateTime
    Private _tglmulai As SqlTypes.SqlDateTime
    Private _tglupdate As SqlTypes.SqlDateTime
    ''' <summary>
    ''' None of the SqlDouble fields has a range check. A discount or markup of zero, a negative
    ''' number or a value above 100 is stored and sent unchanged, and only Null is rejected.
    ''' </summary>
    Private _jmdiscobat As SqlTypes.SqlDouble
    Private _jmdiscobatrj As SqlTypes.SqlDouble
    Private _jmdiscobatrd As SqlTypes.SqlDouble
    Private _jmdiscobatmd As SqlTypes.SqlDouble
    Private _markupri As SqlTypes.SqlDouble
    Private _markuprj As SqlTypes.SqlDouble
    Private _markuprd As SqlTypes.SqlDouble
    Private _markupmd As SqlTypes.SqlDouble
    Private _markupbbs As SqlTypes.SqlDouble
    Private _persendisc As SqlTypes.SqlDouble
    Private _persenadm As SqlTypes.SqlDouble
    Private _jmdiskonri As SqlTypes.SqlDouble
    Private _jmdiskonrj As SqlTypes.SqlDouble
    Private _jmdiskonrd As SqlTypes.SqlDouble
    Private _jmdiskonmd As SqlTypes.SqlDouble
    Private _JmDiskonMCU As SqlTypes.SqlDouble
    ''' <summary>
    ''' The SqlMoney fields keep a fixed scale of four decimal places and the range of the SQL money
    ''' type. A Decimal outside that range throws OverflowException during conversion, before the
    ''' setter is reached.
    ''' </summary>
    Private _amountadm As SqlTypes.SqlMoney
    Private _amountdisc As SqlTypes.SqlMoney
    Private _contactperson As SqlTypes.SqlString
    Private _nminstansi As SqlTypes.SqlString
    Private _usrupdate As SqlTypes.SqlString
    Private _notelp As SqlTypes.SqlString
    Private _kdaccount As SqlTypes.SqlString
    Private _keterangan As SqlTypes.SqlString
    Private _nofax As SqlTypes.SqlString
    Private _tagihanminrj As SqlTypes.SqlMoney
    Private _tagihanminri As SqlTypes.SqlMoney
    Private _tagihanminrd As SqlTypes.SqlMoney
    Private _amountService As SqlTypes.SqlMoney
    Private _jaminlg As SqlTypes.SqlBoolean
    Private _markuplg As SqlTypes.SqlDouble
    Private _kdmarkuplg As SqlTypes.SqlString
    ''' <summary>
    ''' _kdcito and _kdpenyulit are the only string fields whose setters accept Null. Once a value
    ''' has been assigned they can be cleared again, and the next Insert or Update then sends NULL
    ''' for them.
    ''' </summary>
    Private _kdcito As SqlTypes.SqlString
    Private _kdpenyulit As SqlTypes.SqlString

    ''' <summary>
    ''' Each IsMarkUpInst flag here pairs by suffix with a MarkUpInst value declared below, for RI,
    ''' RJ, RD, MD, MCU, FM and LG. Execute sends all fourteen under their own parameters, and the
    ''' setters never tie a flag to its value.
    ''' </summary>
    Private _IsMarkUpInstRI As SqlTypes.SqlBoolean
    Private _IsMarkUpInstRJ As SqlTypes.SqlBoolean
    Private _IsMarkUpInstRD As SqlTypes.SqlBoolean
    Private _IsMarkUpInstMD As SqlTypes.SqlBoolean
    Private _IsMarkUpInstMCU As SqlTypes.SqlBoolean
    Private _IsMarkUpInstFM As SqlTypes.SqlBoolean
    Private _IsMarkUpInstLG As SqlTypes.SqlBoolean
    ''' <summary>
    ''' The three service flags, together with _persenService and _amountService, sit alongside the
    ''' administration-fee fields (_isBiayaAdm, _isAdmGlobal, _isAdmPersen, _persenadm, _amountadm).
    ''' Both groups are set field by field, and nothing in this class keeps a flag consistent with
    ''' its amount or percentage.
    ''' </summary>
    Private _IsBiayaService As SqlTypes.SqlBoolean
    Private _IsBiayaServiceGlobal As SqlTypes.SqlBoolean
    Private _IsBiayaServicePersen As SqlTypes.SqlBoolean

    Private _MarkUpInstRI As SqlTypes.SqlDouble
    Private _MarkUpInstRJ As SqlTypes.SqlDouble
    Private _MarkUpInstRD As SqlTypes.SqlDouble
    Private _MarkUpInstMD As SqlTypes.SqlDouble
    Private _MarkUpInstMCU As SqlTypes.SqlDouble
    Private _MarkUpInstFM As SqlTypes.SqlDouble
    Private _MarkUpInstLG As SqlTypes.SqlDouble
    Private _persenService As SqlTypes.SqlDouble
    ''' <summary>
    ''' _isTarifFix is the only SqlBoolean whose setter accepts Null, so it can be Null even after
    ''' something has been assigned to it.
    ''' </summary>
    Private _isTarifFix As SqlTypes.SqlBoolean
    ''' <summary>
    ''' These four fields are plain .NET types and cannot hold NULL. Until SelectValidKontrakRekanan
    ''' finds a row they stay at False, Nothing and Date.MinValue, so a never-looked-up instance
    ''' cannot be told apart from a contract with those values.
    ''' </summary>
    Private _isControlCoverageLimit As Boolean
    Private _contractSummary As String
    Private _contractStartDate As Date
    Private _contractEndDate As Date
#End Region

    ''' <summary>
    ''' This constructor leaves ConnectionString to the base class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' VB calls the parameterless base constructor before this body runs, so the connection string
    ''' assigned here replaces whatever the base set up.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

#Region "Validation Methods"

#End Region

#Region "Insert and Update Methods"

    ''' <summary>
    ''' Insert sends every SqlTypes field through sp_instansi_insert. Fields that were never
    ''' assigned go out as NULL. For example, a fresh instance with only Kdinstansi and Nminstansi
    ''' set sends two parameters with values and a hundred with NULL, and whether that row is
    ''' accepted is up to the procedure. The result is True whenever no exception was raised.
    ''' </summary>
    Public Overrides Function Insert() As Boolean
        Return Execute("sp_instansi_insert", True)
    End Function

    ''' <summary>
    ''' Update sends the same full set of parameters as Insert. The whole record goes out, so an
    ''' instance with only a few properties set sends NULL for the rest. Assign every value the
    ''' procedure needs before calling it.
    ''' </summary>
    Public Overrides Function Update() As Boolean
        Return Execute("sp_instansi_update", True)
    End Function

    Public Overrides Function Delete() As Boolean
        Return Execute("sp_instansi_delete", False)
    End Function

    ''' <summary>
    ''' Runs one write procedure: Kdinstansi always, every other property when allFields is set.
    ''' </summary>
    Private Function Execute(ByVal procName As String, ByVal allFields As Boolean) As Boolean
        ' The command is created for this call and disposed in Finally. Only _mainConnection,
        ' which comes from the base class, outlives the call, and every method in this class opens
        ' and closes it itself.
        Dim cmd As New SqlCommand
        cmd.CommandText = procName
        ' For stored procedures SqlClient binds parameters by name, so the order of the
        ' AddWithValue calls below does not matter. Each name must still match a parameter the
        ' procedure declares, or the call fails and is published.
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection
        Try
            ' @kdinstansi is the only parameter added on every path. It is always added before the
            ' allFields branch, so Delete and the two full writes identify the row the same way.
            cmd.Parameters.AddWithValue("@kdinstansi", _kdinstansi)
            ' allFields is False only when Delete calls this method, and True for Insert and
            ' Update.
            If allFields Then
                ' AddWithValue infers each parameter's SQL type from the SqlTypes value, and a
                ' value whose IsNull is True is sent as a database NULL. That is why unassigned
                ' fields need no separate DBNull handling. Each SqlTypes field of the class is
                ' sent once below, while the four plain contract fields are never sent.
                cmd.Parameters.AddWithValue("@nminstansi", _nminstansi)
                cmd.Parameters.AddWithValue("@kdtipe", _kdtipe)
                cmd.Parameters.AddWithValue("@kdofficer", _kdofficer)
                cmd.Parameters.AddWithValue("@contactperson", _contactperson)
                cmd.Parameters.AddWithValue("@nohpcperson", _nohpcperson)
                cmd.Parameters.AddWithValue("@almtinstansi", _almtinstansi)
                cmd.Parameters.AddWithValue("@notelp", _notelp)
                cmd.Parameters.AddWithValue("@nofax", _nofax)
                cmd.Parameters.AddWithValue("@jatahkls", _jatahkls)
                ' _tglmulai and _tglakhir are passed exactly as stored. Nothing here checks that
                ' the start comes before the end, and neither field is updated by the contract
                ' lookup.
                cmd.Parameters.AddWithValue("@tglmulai", _tglmulai)
                cmd.Parameters.AddWithValue("@tglakhir", _tglakhir)
                cmd.Parameters.AddWithValue("@keterangan", _keterangan)
                cmd.Parameters.AddWithValue("@kdaccount", _kdaccount)
                cmd.Parameters.AddWithValue("@ringkasan", _ringkasan)
                cmd.Parameters.AddWithValue("@nokontrak", _nokontrak)
                ' The service-fee group goes out as five separate parameters. If
                ' IsBiayaServicePersen was set but persenService was not, for example, the
                ' procedure receives a True flag with a NULL percentage.
                cmd.Parameters.AddWithValue("@isbiayaservice", _IsBiayaService)
                cmd.Parameters.AddWithValue("@isbiayaserviceglobal", _IsBiayaServiceGlobal)
                cmd.Parameters.AddWithValue("@isbiayaservicepersen", _IsBiayaServicePersen)
                cmd.Parameters.AddWithValue("@persenservice", _persenService)
                cmd.Parameters.AddWithValue("@amountservice", _amountService)
                ' The administration-fee settings follow the same pattern as the service group,
                ' with three flags, a percentage and an amount. Each of the five is sent whether
                ' or not the others were assigned.
                cmd.Parameters.AddWithValue("@isbiayaadm", _isBiayaAdm)
                cmd.Parameters.AddWithValue("@isadmglobal", _isAdmGlobal)
                cmd.Parameters.AddWithValue("@isadmpersen", _isAdmPersen)
                cmd.Parameters.AddWithValue("@persenadm", _persenadm)
                cmd.Parameters.AddWithValue("@amountadm", _amountadm)
                cmd.Parameters.AddWithValue("@aktif", _aktif)
                cmd.Parameters.AddWithValue("@markuprj", _markuprj)
                cmd.Parameters.AddWithValue("@markupri", _markupri)
                cmd.Parameters.AddWithValue("@markuprd", _markuprd)
                cmd.Parameters.AddWithValue("@markupbbs", _markupbbs)
                cmd.Parameters.AddWithValue("@kdpos", _kdpos)
                cmd.Parameters.AddWithValue("@kelurahan", _kelurahan)
                cmd.Parameters.AddWithValue("@kecamatan", _kecamatan)
                cmd.Parameters.AddWithValue("@dati2", _dati2)
                cmd.Parameters.AddWithValue("@afterdisc", _afterDisc)
                cmd.Parameters.AddWithValue("@jaminobat", _jaminobat)
                cmd.Parameters.AddWithValue("@jaminselisih", _jaminselisih)
                cmd.Parameters.AddWithValue("@amountdisc", _amountdisc)
                cmd.Parameters.AddWithValue("@persendisc", _persendisc)
                cmd.Parameters.AddWithValue("@contactperson2", _contactperson2)
                cmd.Parameters.AddWithValue("@almtinstansi2", _almtinstansi2)
                cmd.Parameters.AddWithValue("@discall", _discall)
                cmd.Parameters.AddWithValue("@jmdiscobat", _jmdiscobat)
                cmd.Parameters.AddWithValue("@tipetr", _tipetr)
                cmd.Parameters.AddWithValue("@kontrakri", _kontrakRI)
                cmd.Parameters.AddWithValue("@kontrakrd", _kontrakRD)
                cmd.Parameters.AddWithValue("@kontrakgigi", _kontrakGigi)
                cmd.Parameters.AddWithValue("@blacklist", _blacklist)
                cmd.Parameters.AddWithValue("@jaminobatrj", _jaminobatrj)
                cmd.Parameters.AddWithValue("@jmdiscobatrj", _jmdiscobatrj)
                cmd.Parameters.AddWithValue("@jaminobatrd", _jaminobatRd)
                cmd.Parameters.AddWithValue("@jmdiscobatrd", _jmdiscobatrd)
                cmd.Parameters.AddWithValue("@kontrakrj", _kontrakRJ)
                cmd.Parameters.AddWithValue("@kontrakmcu", _kontrakMCU)
                cmd.Parameters.AddWithValue("@kontrakbersalin", _kontrakBersalin)
                cmd.Parameters.AddWithValue("@kdjntarif", _kdjntarif)
                ' _tglupdate and _usrupdate are sent as last assigned. Execute does not stamp the
                ' current time or user itself, so a caller that wants them current must set
                ' tglupdate and UsrUpdate before each Update.
                cmd.Parameters.AddWithValue("@tglupdate", _tglupdate)
                cmd.Parameters.AddWithValue("@usrupdate", _usrupdate)
                cmd.Parameters.AddWithValue("@tagihanminrj", _tagihanminrj)
                cmd.Parameters.AddWithValue("@tagihanminri", _tagihanminri)
                cmd.Parameters.AddWithValue("@tagihanminrd", _tagihanminrd)
                cmd.Parameters.AddWithValue("@jaminri", _jaminRI)
                cmd.Parameters.AddWithValue("@jaminrj", _jaminRJ)
                cmd.Parameters.AddWithValue("@jaminrd", _jaminRd)
                cmd.Parameters.AddWithValue("@jaminmcu", _JaminMCU)
                cmd.Parameters.AddWithValue("@kdmarkupri", _kdmarkupRI)
                cmd.Parameters.AddWithValue("@kdmarkuprj", _kdmarkupRJ)
                cmd.Parameters.AddWithValue("@kdmarkuprd", _kdmarkupRD)
                cmd.Parameters.AddWithValue("@jasatotal", _jasatotal)
                cmd.Parameters.AddWithValue("@jaminlg", _jaminlg)
                cmd.Parameters.AddWithValue("@markuplg", _markuplg)
                cmd.Parameters.AddWithValue("@kdmarkuplg", _kdmarkuplg)
                cmd.Parameters.AddWithValue("@kdinstansihd", _kdinstansiHD)
                cmd.Parameters.AddWithValue("@kontrakmd", _kontrakMD)
                cmd.Parameters.AddWithValue("@jmdiskonri", _jmdiskonri)
                cmd.Parameters.AddWithValue("@jmdiskonrj", _jmdiskonrj)
                cmd.Parameters.AddWithValue("@jmdiskonrd", _jmdiskonrd)
                cmd.Parameters.AddWithValue("@jmdiskonmd", _jmdiskonmd)
                cmd.Parameters.AddWithValue("@jmdiskonmcu", _JmDiskonMCU)
                cmd.Parameters.AddWithValue("@jaminmd", _jaminMd)
                cmd.Parameters.AddWithValue("@jaminobatmd", _jaminobatMd)
                cmd.Parameters.AddWithValue("@kdmarkupmd", _kdmarkupMD)
                cmd.Parameters.AddWithValue("@markupmd", _markupmd)
                cmd.Parameters.AddWithValue("@jmdiscobatmd", _jmdiscobatmd)
                ' kdcito and kdpenyulit may be Null here even after a caller assigned them,
                ' because their setters allow clearing. A NULL sent for them is therefore not
                ' always a sign that they were never set.
                cmd.Parameters.AddWithValue("@kdcito", _kdcito)
                cmd.Parameters.AddWithValue("@kdpenyulit", _kdpenyulit)
                cmd.Parameters.AddWithValue("@istariffix", _isTarifFix)
                cmd.Parameters.AddWithValue("@ismarkupinstri", _IsMarkUpInstRI)
                cmd.Parameters.AddWithValue("@ismarkupinstrj", _IsMarkUpInstRJ)
                cmd.Parameters.AddWithValue("@ismarkupinstrd", _IsMarkUpInstRD)
                cmd.Parameters.AddWithValue("@ismarkupinstmd", _IsMarkUpInstMD)
                cmd.Parameters.AddWithValue("@ismarkupinstmcu", _IsMarkUpInstMCU)
                cmd.Parameters.AddWithValue("@ismarkupinstfm", _IsMarkUpInstFM)
                cmd.Parameters.AddWithValue("@ismarkupinstlg", _IsMarkUpInstLG)
                cmd.Parameters.AddWithValue("@markupinstri", _MarkUpInstRI)
                cmd.Parameters.AddWithValue("@markupinstrj", _MarkUpInstRJ)
                cmd.Parameters.AddWithValue("@markupinstrd", _MarkUpInstRD)
                cmd.Parameters.AddWithValue("@markupinstmd", _MarkUpInstMD)
                cmd.Parameters.AddWithValue("@markupinstmcu", _MarkUpInstMCU)
                cmd.Parameters.AddWithValue("@markupinstfm", _MarkUpInstFM)
                cmd.Parameters.AddWithValue("@markupinstlg", _MarkUpInstLG)
            End If
            ' The connection is opened only after all parameters are built, so an error while
            ' adding them never leaves it open. If the connection is already open, Open throws
            ' InvalidOperationException, which is published like any other error, and Finally then
            ' closes it.
            _mainConnection.Open()
            ' The row count that ExecuteNonQuery returns is discarded. An Update or Delete whose
            ' key matches no row still counts as success, so callers cannot tell it apart from a
            ' real change.
            cmd.ExecuteNonQuery()
            ' This Return is reached only when ExecuteNonQuery finished without throwing.
            Return True
        Catch ex As Exception
            ' The exception is published and not rethrown. This path has no Return, so the
            ' function ends with Boolean's default and the caller gets False. The cause is found
            ' only in whatever ExceptionManager records.
            ExceptionManager.Publish(ex)
        Finally
            ' Close runs on every path, including when Open itself failed, so the shared
            ' connection is left closed for the next method call.
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

#End Region

#Region "Select Methods"

    ''' <summary>
    ''' SelectAll runs sp_instansi_selectall with no parameters and returns its rows in a DataTable
    ''' named instansi. It copies nothing into this object, so every property keeps the value it had
    ''' before the call.
    ''' </summary>
    Public Overrides Function SelectAll() As DataTable
        Dim cmd As New SqlCommand
        cmd.CommandText = "sp_instansi_selectall"
        cmd.CommandType = CommandType.StoredProcedure
        Dim retVal As New DataTable("instansi")
        ' The adapter holds a reference to cmd. Assigning cmd.Connection on the next line
        ' therefore still affects the adapter's select command when Fill runs.
        Dim da As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try
            ' Because the connection is already open, Fill leaves it open after reading, and the
            ' Finally block is what closes it.
            _mainConnection.Open()
            ' Fill builds the columns from the procedure's result set. A query that matches no
            ' rows gives a table with columns and no rows, not Nothing.
            da.Fill(retVal)
            Return retVal
        Catch ex As Exception
            ' A failure is published and the function returns Nothing, while a query with no rows
            ' returns an empty table. Callers must check for Nothing before reading Rows.
            ExceptionManager.Publish(ex)
        Finally
            ' Close and both Dispose calls run on success and on failure. The order does not
            ' matter here because Fill has already finished by the time Finally runs.
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the contract rows that sp_getvalidkontrakrekanan reports for this institution on
    ''' _tanggal. As a side effect it copies the coverage-limit flag, summary and start and end
    ''' dates of the first row into this object. Kdinstansi must be assigned before the call,
    ''' because it is the only key sent besides the date.
    ''' </summary>
    Public Function SelectValidKontrakRekanan(ByVal _tanggal As Date) As DataTable
        ' cmd and da are declared before the Try so that the Finally block can reach them on every
        ' path.
        Dim cmd As New SqlCommand

        cmd.CommandText = "sp_getvalidkontrakrekanan"
        cmd.CommandType = CommandType.StoredProcedure
        Dim retVal As New DataTable("sp_getvalidkontrakrekanan")
        Dim da As New SqlDataAdapter(cmd)

        ' The command runs on the shared _mainConnection. That connection is opened and closed
        ' inside this method, so it should not already be open when the method is called.
        cmd.Connection = _mainConnection
        Try
            ' _kdinstansi goes in as a SqlString. If Kdinstansi was never set it is still Null,
            ' and the procedure receives a NULL key.
            cmd.Parameters.AddWithValue("@kdinstansi", _kdinstansi)
            ' The full Date value is passed, time part included. Any comparison against the
            ' contract dates happens inside the procedure with whatever time component the caller
            ' supplied.
            cmd.Parameters.AddWithValue("@date", _tanggal)

            ' The connection is opened explicitly, so it stays under this method's control and the
            ' Finally block can close it. If Open itself fails, the Finally block still runs.
            _mainConnection.Open()
            ' After Fill, the four column names read below must exist in the result set. If one is
            ' missing, the DataRow indexer throws ArgumentException, which is published, and the
            ' method returns Nothing even though rows were found.
            da.Fill(retVal)
            ' When no contract is valid on that date, the table comes back empty and the four
            ' contract fields are left untouched. They then still hold the values from an earlier
            ' lookup, or their defaults.
            If retVal.Rows.Count > 0 Then
                ' Only row 0 is read, and any further rows are returned to the caller but ignored
                ' here. The fields are assigned in this order. A DBNull in any of these columns
                ' makes its CBool, CStr or CDate throw InvalidCastException, and the fields
                ' assigned before the failing one keep their new values. For example, a row with a
                ' NULL enddate leaves the flag, summary and start date updated but the end date
                ' from before.
                _isControlCoverageLimit = CBool(retVal.Rows(0)("iscontrolcoveragelimit"))
                ' _contractSummary is a plain String. Before the first successful lookup it is
                ' Nothing, and afterwards it holds the text of this column from the first row.
                _contractSummary = CStr(retVal.Rows(0)("contractsummary"))
                ' CDate takes a DateTime column value directly. If the column came back as text,
                ' it would be parsed using the current culture's date format.
                _contractStartDate = CDate(retVal.Rows(0)("startdate"))
                _contractEndDate = CDate(retVal.Rows(0)("enddate"))

            End If

            ' The same DataTable is returned, named after the procedure, so callers can inspect
            ' every row and not just the first.
            Return retVal
        Catch ex As Exception
            ' The exception is published and not rethrown. Control then leaves the function
            ' without a Return, so the caller receives Nothing instead of a table. Callers must
            ' test for Nothing before using the result.
            ExceptionManager.Publish(ex)
        Finally
            ' This runs on both the success and the failure path. Closing a SqlConnection that
            ' never opened does not throw. The command and adapter are disposed here, and the
            ' returned DataTable stays usable after they are.
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

#End Region

#Region "Class Property Declarations"
    ''' <summary>
    ''' All the validated properties follow this pattern. Reading returns the stored value, even
    ''' when it is Null because it was never set. Assigning Null throws ArgumentOutOfRangeException
    ''' and keeps the previous value. Once a property has been given a value, it cannot be cleared
    ''' back to Null through its setter.
    ''' </summary>
    Public Property Kdinstansi() As SqlTypes.SqlString
        Get
            ' Every database call in this class keys on this value. Execute sends it for all three
            ' writes and SelectValidKontrakRekanan uses it for the contract lookup, so assign it
            ' before calling any of them.
            Return Me._kdinstansi
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Only Null is refused. A new non-Null key simply replaces the stored one, and later
            ' Insert, Update, Delete or lookup calls then target that new key.
            If Value.IsNull Then
                ' The first argument becomes the exception's ParamName. Code that identifies the
                ' failing property by ParamName must match this exact text, not the property name.
                Throw New ArgumentOutOfRangeException("Kdinstansi", "Kdinstansi can't be NULL")
            Else
                Me._kdinstansi = Value
            End If

        End Set
    End Property

    Public Property Nminstansi() As SqlTypes.SqlString
        Get
            Return Me._nminstansi
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nminstansi", "Nminstansi can't be NULL")
            Else
                Me._nminstansi = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Kdtipe and Kdofficer are stored as free text codes. Nothing here checks that they refer to
    ''' an existing record, so a bad code shows up only when the procedure rejects it.
    ''' </summary>
    Public Property Kdtipe() As SqlTypes.SqlString
        Get
            Return Me._kdtipe
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdtipe", "Kdtipe can't be NULL")
            Else
                Me._kdtipe = Value
            End If

        End Set
    End Property

    Public Property Kdofficer() As SqlTypes.SqlString
        Get
            Return Me._kdofficer
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdofficer", "Kdofficer can't be NULL")
            Else
                Me._kdofficer = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' The contact fields (Contactperson, Nohpcperson, Contactperson2) are independent. Setting one
    ''' does not clear or copy into another, and a phone number is not checked for format.
    ''' </summary>
    Public Property Contactperson() As SqlTypes.SqlString
        Get
            Return Me._contactperson
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Contactperson", "Contactperson can't be NULL")
            Else
                Me._contactperson = Value
            End If

        End Set
    End Property

    Public Property Nohpcperson() As SqlTypes.SqlString
        Get
            Return Me._nohpcperson
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nohpcperson", "Nohpcperson can't be NULL")
            Else
                Me._nohpcperson = Value
            End If

        End Set
    End Property

    Public Property Almtinstansi() As SqlTypes.SqlString
        Get
            Return Me._almtinstansi
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Almtinstansi", "Almtinstansi can't be NULL")
            Else
                Me._almtinstansi = Value
            End If

        End Set
    End Property

    Public Property Notelp() As SqlTypes.SqlString
        Get
            Return Me._notelp
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Notelp", "Notelp can't be NULL")
            Else
                Me._notelp = Value
            End If

        End Set
    End Property

    Public Property Nofax() As SqlTypes.SqlString
        Get
            Return Me._nofax
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nofax", "Nofax can't be NULL")
            Else
                Me._nofax = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' SqlBoolean.Null is the only value refused. SqlBoolean.False is accepted and stored, so an
    ''' explicit False and a never-set flag can be told apart only through IsNull. This holds for
    ''' every validated SqlBoolean property here.
    ''' </summary>
    Public Property Jatahkls() As SqlTypes.SqlBoolean
        Get
            Return Me._jatahkls
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jatahkls", "Jatahkls can't be NULL")
            Else
                Me._jatahkls = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Only Null is refused. A Tglmulai later than Tglakhir is stored and sent as is, and
    ''' SelectValidKontrakRekanan neither reads nor updates this value.
    ''' </summary>
    Public Property Tglmulai() As SqlTypes.SqlDateTime
        Get
            Return Me._tglmulai
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglmulai", "Tglmulai can't be NULL")
            Else
                Me._tglmulai = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Tglakhir is independent of the end date cached by the contract lookup. Assigning one never
    ''' changes the other.
    ''' </summary>
    Public Property Tglakhir() As SqlTypes.SqlDateTime
        Get
            Return Me._tglakhir
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tglakhir", "Tglakhir can't be NULL")
            Else
                Me._tglakhir = Value
            End If

        End Set
    End Property

    Public Property Keterangan() As SqlTypes.SqlString
        Get
            Return Me._keterangan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Keterangan", "Keterangan can't be NULL")
            Else
                Me._keterangan = Value
            End If

        End Set
    End Property

    Public Property Kdaccount() As SqlTypes.SqlString
        Get
            Return Me._kdaccount
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdaccount", "Kdaccount can't be NULL")
            Else
                Me._kdaccount = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Ringkasan is separate from the summary cached by SelectValidKontrakRekanan. The lookup
    ''' writes only _contractSummary and leaves this field untouched.
    ''' </summary>
    Public Property Ringkasan() As SqlTypes.SqlString
        Get
            Return Me._ringkasan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Ringkasan", "Ringkasan can't be NULL")
            Else
                Me._ringkasan = Value
            End If

        End Set
    End Property

    Public Property Nokontrak() As SqlTypes.SqlString
        Get
            Return Me._nokontrak
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Nokontrak", "Nokontrak can't be NULL")
            Else
                Me._nokontrak = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' IsBiayaService, IsBiayaServiceGlobal and IsBiayaServicePersen are set one at a time. Setting
    ''' one of them True does not change the others or require persenService or amountService to be
    ''' set.
    ''' </summary>
    Public Property IsBiayaService() As SqlTypes.SqlBoolean
        Get
            Return Me._IsBiayaService
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsBiayaService", "IsBiayaService can't be NULL")
            Else
                Me._IsBiayaService = Value
            End If

        End Set
    End Property

    Public Property IsBiayaServiceGlobal() As SqlTypes.SqlBoolean
        Get
            Return Me._IsBiayaServiceGlobal
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                ' The ParamName reported here is "Biaya Administrasi Global", not
                ' "IsBiayaServiceGlobal". Handlers keyed on the property name will not match it.
                Throw New ArgumentOutOfRangeException("Biaya Administrasi Global", "Biaya Administrasi Global can't be NULL")
            Else
                Me._IsBiayaServiceGlobal = Value
            End If

        End Set
    End Property

    Public Property IsBiayaServicePersen() As SqlTypes.SqlBoolean
        Get
            Return Me._IsBiayaServicePersen
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                ' The ParamName here is "Biaya Percent Service", and the message text differs from
                ' it. Handlers must match this exact ParamName.
                Throw New ArgumentOutOfRangeException("Biaya Percent Service", "Biaya Administrasi Percent  can't be NULL")
            Else
                Me._IsBiayaServicePersen = Value
            End If

        End Set
    End Property

    Public Property persenService() As SqlTypes.SqlDouble
        Get
            Return Me._persenService
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("persenService", "persenService can't be NULL")
            Else
                Me._persenService = Value
            End If

        End Set
    End Property

    Public Property amountService() As SqlTypes.SqlMoney
        Get
            Return Me._amountService
        End Get
        Set(ByVal Value As SqlTypes.SqlMoney)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("amountService", "amountService can't be NULL")
            Else
                Me._amountService = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' IsBiayaAdm, IsAdmGlobal and IsAdmPersen are independent flags. Any combination, including
    ''' all True, is stored and sent as given.
    ''' </summary>
    Public Property IsBiayaAdm() As SqlTypes.SqlBoolean
        Get
            Return Me._isBiayaAdm
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsBiayaAdm", "IsBiayaAdm can't be NULL")
            Else
                Me._isBiayaAdm = Value
            End If

        End Set
    End Property

    Public Property IsAdmGlobal() As SqlTypes.SqlBoolean
        Get
            Return Me._isAdmGlobal
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsAdmGlobal", "IsAdmGlobal can't be NULL")
            Else
                Me._isAdmGlobal = Value
            End If

        End Set
    End Property

    Public Property IsAdmPersen() As SqlTypes.SqlBoolean
        Get
            Return Me._isAdmPersen
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsAdmPersen", "IsAdmPersen can't be NULL")
            Else
                Me._isAdmPersen = Value
            End If

        End Set
    End Property

    Public Property Persenadm() As SqlTypes.SqlDouble
        Get
            Return Me._persenadm
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Persenadm", "Persenadm can't be NULL")
            Else
                Me._persenadm = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Amountadm and Persenadm are both kept. Setting one leaves the other as it was, so the
    ''' procedure may receive both, or one of them as NULL.
    ''' </summary>
    Public Property Amountadm() As SqlTypes.SqlMoney
        Get
            Return Me._amountadm
        End Get
        Set(ByVal Value As SqlTypes.SqlMoney)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Amountadm", "Amountadm can't be NULL")
            Else
                Me._amountadm = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Aktif is only stored and sent. No method in this class checks it, so the writes and the
    ''' contract lookup behave the same whether it is True, False or Null.
    ''' </summary>
    Public Property Aktif() As SqlTypes.SqlBoolean
        Get
            Return Me._aktif
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Aktif", "Aktif can't be NULL")
            Else
                Me._aktif = Value
            End If

        End Set
    End Property

    Public Property Markuprj() As SqlTypes.SqlDouble
        Get
            Return Me._markuprj
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Markuprj", "Markuprj can't be NULL")
            Else
                Me._markuprj = Value
            End If

        End Set
    End Property

    Public Property Markupri() As SqlTypes.SqlDouble
        Get
            Return Me._markupri
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Markupri", "Markupri can't be NULL")
            Else
                Me._markupri = Value
            End If

        End Set
    End Property

    Public Property Markuprd() As SqlTypes.SqlDouble
        Get
            Return Me._markuprd
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Markuprd", "Markuprd can't be NULL")
            Else
                Me._markuprd = Value
            End If

        End Set
    End Property

    Public Property MarkupBbs() As SqlTypes.SqlDouble
        Get
            Return Me._markupbbs
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("MarkupBbs", "MarkupBbs can't be NULL")
            Else
                Me._markupbbs = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Kdpos, Kelurahan, Kecamatan and Dati2 are stored as free text. A postal code is not checked
    ''' for digits or length.
    ''' </summary>
    Public Property Kdpos() As SqlTypes.SqlString
        Get
            Return Me._kdpos
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdpos", "Kdpos can't be NULL")
            Else
                Me._kdpos = Value
            End If

        End Set
    End Property

    Public Property Kelurahan() As SqlTypes.SqlString
        Get
            Return Me._kelurahan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kelurahan", "Kelurahan can't be NULL")
            Else
                Me._kelurahan = Value
            End If

        End Set
    End Property

    Public Property Kecamatan() As SqlTypes.SqlString
        Get
            Return Me._kecamatan
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kecamatan", "Kecamatan can't be NULL")
            Else
                Me._kecamatan = Value
            End If

        End Set
    End Property

    Public Property Dati2() As SqlTypes.SqlString
        Get
            Return Me._dati2
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Dati2", "Dati2 can't be NULL")
            Else
                Me._dati2 = Value
            End If

        End Set
    End Property

    Public Property AfterDisc() As SqlTypes.SqlBoolean
        Get
            Return Me._afterDisc
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("AfterDisc", "AfterDisc can't be NULL")
            Else
                Me._afterDisc = Value
            End If

        End Set
    End Property

    Public Property Jaminobat() As SqlTypes.SqlBoolean
        Get
            Return Me._jaminobat
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jaminobat", "Jaminobat can't be NULL")
            Else
                Me._jaminobat = Value
            End If

        End Set
    End Property

    Public Property Jaminselisih() As SqlTypes.SqlBoolean
        Get
            Return Me._jaminselisih
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jaminselisih", "Jaminselisih can't be NULL")
            Else
                Me._jaminselisih = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Amountdisc and Persendisc are set and sent separately. Assigning one does not reset the
    ''' other, so a record can carry both a discount amount and a discount percentage.
    ''' </summary>
    Public Property Amountdisc() As SqlTypes.SqlMoney
        Get
            Return Me._amountdisc
        End Get
        Set(ByVal Value As SqlTypes.SqlMoney)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Amountdisc", "Amountdisc can't be NULL")
            Else
                Me._amountdisc = Value
            End If

        End Set
    End Property

    Public Property Persendisc() As SqlTypes.SqlDouble
        Get
            Return Me._persendisc
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Persendisc", "Persendisc can't be NULL")
            Else
                Me._persendisc = Value
            End If

        End Set
    End Property

    Public Property Contactperson2() As SqlTypes.SqlString
        Get
            Return Me._contactperson2
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Contactperson2", "Contactperson2 can't be NULL")
            Else
                Me._contactperson2 = Value
            End If

        End Set
    End Property

    Public Property Almtinstansi2() As SqlTypes.SqlString
        Get
            Return Me._almtinstansi2
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Almtinstansi2", "Almtinstansi2 can't be NULL")
            Else
                Me._almtinstansi2 = Value
            End If

        End Set
    End Property

    Public Property Discall() As SqlTypes.SqlBoolean
        Get
            Return Me._discall
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Discall", "Discall can't be NULL")
            Else
                Me._discall = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Jmdiscobat, Jmdiscobatrj, Jmdiscobatrd and jmdiscobatMd are four separate SqlDouble values.
    ''' Assigning one never copies into the others.
    ''' </summary>
    Public Property Jmdiscobat() As SqlTypes.SqlDouble
        Get
            Return Me._jmdiscobat
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jmdiscobat", "Jmdiscobat can't be NULL")
            Else
                Me._jmdiscobat = Value
            End If

        End Set
    End Property

    Public Property Tipetr() As SqlTypes.SqlString
        Get
            Return Me._tipetr
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Tipetr", "Tipetr can't be NULL")
            Else
                Me._tipetr = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' The seven Kontrak flags (RI, RD, Gigi, RJ, MCU, Bersalin and Md) are plain stored values.
    ''' None is derived from the contract lookup, and the lookup does not change them.
    ''' </summary>
    Public Property KontrakRI() As SqlTypes.SqlBoolean
        Get
            Return Me._kontrakRI
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KontrakRI", "KontrakRI can't be NULL")
            Else
                Me._kontrakRI = Value
            End If

        End Set
    End Property

    Public Property KontrakRD() As SqlTypes.SqlBoolean
        Get
            Return Me._kontrakRD
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                ' The ParamName uses "KontrakRd" with a lower-case d, so a case-sensitive
                ' comparison against "KontrakRD" fails.
                Throw New ArgumentOutOfRangeException("KontrakRd", "KontrakRd can't be NULL")
            Else
                Me._kontrakRD = Value
            End If

        End Set
    End Property

    Public Property KontrakGigi() As SqlTypes.SqlBoolean
        Get
            Return Me._kontrakGigi
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KontrakGigi", "KontrakGigi can't be NULL")
            Else
                Me._kontrakGigi = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Blacklist is only stored and sent. No method in this class refuses a write or a lookup when
    ''' it is True.
    ''' </summary>
    Public Property Blacklist() As SqlTypes.SqlBoolean
        Get
            Return Me._blacklist
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Blacklist", "Blacklist can't be NULL")
            Else
                Me._blacklist = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Jaminobatrj and Jmdiscobatrj are set independently. A discount can be stored without the
    ''' matching flag, and the reverse is also possible.
    ''' </summary>
    Public Property Jaminobatrj() As SqlTypes.SqlBoolean
        Get
            Return Me._jaminobatrj
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jaminobatrj", "Jaminobatrj can't be NULL")
            Else
                Me._jaminobatrj = Value
            End If

        End Set
    End Property

    Public Property Jmdiscobatrj() As SqlTypes.SqlDouble
        Get
            Return Me._jmdiscobatrj
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jmdiscobatrj", "Jmdiscobatrj can't be NULL")
            Else
                Me._jmdiscobatrj = Value
            End If

        End Set
    End Property

    Public Property Jaminobatrd() As SqlTypes.SqlBoolean
        Get
            Return Me._jaminobatRd
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jaminobatrd", "Jaminobatrd can't be NULL")
            Else
                Me._jaminobatRd = Value
            End If

        End Set
    End Property

    Public Property Jmdiscobatrd() As SqlTypes.SqlDouble
        Get
            Return Me._jmdiscobatrd
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Jmdiscobatrd", "Jmdiscobatrd can't be NULL")
            Else
                Me._jmdiscobatrd = Value
            End If

        End Set
    End Property

    Public Property KontrakRJ() As SqlTypes.SqlBoolean
        Get
            Return Me._kontrakRJ
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KontrakRJ", "KontrakRJ can't be NULL")
            Else
                Me._kontrakRJ = Value
            End If

        End Set
    End Property

    Public Property KontrakMCU() As SqlTypes.SqlBoolean
        Get
            Return Me._kontrakMCU
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KontrakMCU", "KontrakMCU can't be NULL")
            Else
                Me._kontrakMCU = Value
            End If

        End Set
    End Property

    Public Property KontrakBersalin() As SqlTypes.SqlBoolean
        Get
            Return Me._kontrakBersalin
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KontrakBersalin", "KontrakBersalin can't be NULL")
            Else
                Me._kontrakBersalin = Value
            End If

        End Set
    End Property

    Public Property Kdjntarif() As SqlTypes.SqlString
        Get
            Return Me._kdjntarif
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Kdjntarif", "Kdjntarif can't be NULL")
            Else
                Me._kdjntarif = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' A Date assigned here converts implicitly to SqlDateTime. The time part is kept, but
    ''' SqlDateTime stores time only to about a three-hundredth of a second.
    ''' </summary>
    Public Property tglupdate() As SqlTypes.SqlDateTime
        Get
            Return Me._tglupdate
        End Get
        Set(ByVal Value As SqlTypes.SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("tglupdate", "tglupdate can't be NULL")
            Else
                Me._tglupdate = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' UsrUpdate is stored as given and not filled from any login. The caller must supply it for
    ''' each write.
    ''' </summary>
    Public Property UsrUpdate() As SqlTypes.SqlString
        Get
            Return Me._usrupdate
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("UsrUpdate", "UsrUpdate can't be NULL")
            Else
                Me._usrupdate = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' The three tagihanmin values are SqlMoney, and any non-Null amount, including zero or a
    ''' negative one, is stored and sent.
    ''' </summary>
    Public Property tagihanminRJ() As SqlTypes.SqlMoney
        Get
            Return Me._tagihanminrj
        End Get
        Set(ByVal Value As SqlTypes.SqlMoney)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("tagihanminRJ", "tagihanminRJ can't be NULL")
            Else
                Me._tagihanminrj = Value
            End If

        End Set
    End Property

    Public Property tagihanminRI() As SqlTypes.SqlMoney
        Get
            Return Me._tagihanminri
        End Get
        Set(ByVal Value As SqlTypes.SqlMoney)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("tagihanminRI", "tagihanminRI can't be NULL")
            Else
                Me._tagihanminri = Value
            End If

        End Set
    End Property

    Public Property tagihanminRD() As SqlTypes.SqlMoney
        Get
            Return Me._tagihanminrd
        End Get
        Set(ByVal Value As SqlTypes.SqlMoney)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("tagihanminRD", "tagihanminRD can't be NULL")
            Else
                Me._tagihanminrd = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' JaminRI, JaminRJ, JaminRD, JaminMCU, jaminMd and jaminlg are six separate flags. Execute
    ''' sends each under its own parameter, and no flag is derived from another.
    ''' </summary>
    Public Property JaminRI() As SqlTypes.SqlBoolean
        Get
            Return Me._jaminRI
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("JaminRI", "JaminRI can't be NULL")
            Else
                Me._jaminRI = Value
            End If

        End Set
    End Property

    Public Property JaminRJ() As SqlTypes.SqlBoolean
        Get
            Return Me._jaminRJ
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("JaminRJ", "JaminRJ can't be NULL")
            Else
                Me._jaminRJ = Value
            End If

        End Set
    End Property

    Public Property JaminRD() As SqlTypes.SqlBoolean
        Get
            Return Me._jaminRd
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                ' The ParamName here is "JaminRd", differing in case from the property name
                ' JaminRD.
                Throw New ArgumentOutOfRangeException("JaminRd", "JaminRd can't be NULL")
            Else
                Me._jaminRd = Value
            End If

        End Set
    End Property

    Public Property JaminMCU() As SqlTypes.SqlBoolean
        Get
            Return Me._JaminMCU
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("JaminMCU", "JaminMCU can't be NULL")
            Else
                Me._JaminMCU = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' KdMarkUpRI, KdMarkUpRJ and KdMarkUpRD are free-text codes. Setting one does not set the
    ''' matching numeric markup value.
    ''' </summary>
    Public Property KdMarkUpRI() As SqlTypes.SqlString
        Get
            Return Me._kdmarkupRI
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                ' The ParamName here is "KdMarkUpRi", differing in case from the property name
                ' KdMarkUpRI.
                Throw New ArgumentOutOfRangeException("KdMarkUpRi", "KdMarkUpRi can't be NULL")
            Else
                Me._kdmarkupRI = Value
            End If

        End Set
    End Property

    Public Property KdMarkUpRJ() As SqlTypes.SqlString
        Get
            Return Me._kdmarkupRJ
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' The ParamName here matches the property name KdMarkUpRJ, but the message text spells
            ' it KdMarkUpRj. Only the ParamName is a reliable match.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdMarkUpRJ", "KdMarkUpRj can't be NULL")
            Else
                Me._kdmarkupRJ = Value
            End If

        End Set
    End Property

    Public Property KdMarkUpRD() As SqlTypes.SqlString
        Get
            Return Me._kdmarkupRD
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                ' The ParamName here is "KdMarkUpRd", differing in case from the property name
                ' KdMarkUpRD.
                Throw New ArgumentOutOfRangeException("KdMarkUpRd", "KdMarkUpRd can't be NULL")
            Else
                Me._kdmarkupRD = Value
            End If

        End Set
    End Property

    Public Property jasaTotal() As SqlTypes.SqlBoolean
        Get
            Return Me._jasatotal
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jasaTotal", "jasaTotal can't be NULL")
            Else
                Me._jasatotal = Value
            End If

        End Set
    End Property

    Public Property jaminlg() As SqlTypes.SqlBoolean
        Get
            Return Me._jaminlg
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jaminlg", "jaminlg can't be NULL")
            Else
                Me._jaminlg = Value
            End If

        End Set
    End Property

    Public Property markuplg() As SqlTypes.SqlDouble
        Get
            Return Me._markuplg
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("markuplg", "markuplg can't be NULL")
            Else
                Me._markuplg = Value
            End If

        End Set
    End Property

    Public Property kdmarkuplg() As SqlTypes.SqlString
        Get
            Return Me._kdmarkuplg
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdmarkuplg", "kdmarkuplg can't be NULL")
            Else
                Me._kdmarkuplg = Value
            End If

        End Set
    End Property

    Public Property kdinstansiHd() As SqlTypes.SqlString
        Get
            ' This value is sent as @kdinstansihd. It is separate from Kdinstansi, and nothing
            ' here checks that it refers to an existing record or that it differs from Kdinstansi.
            Return Me._kdinstansiHD
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                ' The ParamName is the all-lower-case "kdinstansihd".
                Throw New ArgumentOutOfRangeException("kdinstansihd", "kdinstansihd can't be NULL")
            Else
                Me._kdinstansiHD = Value
            End If

        End Set
    End Property

    Public Property kontrakMd() As SqlTypes.SqlBoolean
        Get
            Return Me._kontrakMD
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                ' The ParamName is the all-lower-case "kontrakmd", while the property is spelled
                ' kontrakMd. A case-sensitive match on the property name fails.
                Throw New ArgumentOutOfRangeException("kontrakmd", "kontrakmd can't be NULL")
            Else
                Me._kontrakMD = Value
            End If

        End Set
    End Property

    Public Property jmdiskonRi() As SqlTypes.SqlDouble
        Get
            Return Me._jmdiskonri
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                ' The four jmdiskon setters for Ri, Rj, Rd and Md report ParamNames in all lower
                ' case, such as "jmdiskonri". Their spelling differs in case from the property
                ' names.
                Throw New ArgumentOutOfRangeException("jmdiskonri", "jmdiskonri can't be NULL")
            Else
                Me._jmdiskonri = Value
            End If

        End Set
    End Property

    Public Property jmdiskonRj() As SqlTypes.SqlDouble
        Get
            Return Me._jmdiskonrj
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jmdiskonrj", "jmdiskonrj can't be NULL")
            Else
                Me._jmdiskonrj = Value
            End If

        End Set
    End Property

    Public Property jmdiskonRd() As SqlTypes.SqlDouble
        Get
            Return Me._jmdiskonrd
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jmdiskonrd", "jmdiskonrd can't be NULL")
            Else
                Me._jmdiskonrd = Value
            End If

        End Set
    End Property

    Public Property jmdiskonMd() As SqlTypes.SqlDouble
        Get
            Return Me._jmdiskonmd
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jmdiskonmd", "jmdiskonmd can't be NULL")
            Else
                Me._jmdiskonmd = Value
            End If

        End Set
    End Property

    Public Property JmDiskonMCU() As SqlTypes.SqlDouble
        Get
            Return Me._JmDiskonMCU
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                ' The ParamName is "JmDiskonMCU", while the message text names a different value.
                ' Only the ParamName identifies this property.
                Throw New ArgumentOutOfRangeException("JmDiskonMCU", "jmdiskonmd can't be NULL")
            Else
                Me._JmDiskonMCU = Value
            End If

        End Set
    End Property

    Public Property jaminMd() As SqlTypes.SqlBoolean
        Get
            Return Me._jaminMd
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                ' The ParamName is "jaminmd", which is lower case, while the property is spelled
                ' jaminMd.
                Throw New ArgumentOutOfRangeException("jaminmd", "jaminmd can't be NULL")
            Else
                Me._jaminMd = Value
            End If

        End Set
    End Property

    Public Property jaminobatMd() As SqlTypes.SqlBoolean
        Get
            Return Me._jaminobatMd
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                ' The ParamName is "jaminobatmd", which is lower case, while the property is
                ' spelled jaminobatMd.
                Throw New ArgumentOutOfRangeException("jaminobatmd", "jaminobatmd can't be NULL")
            Else
                Me._jaminobatMd = Value
            End If

        End Set
    End Property

    Public Property kdmarkupMd() As SqlTypes.SqlString
        Get
            Return Me._kdmarkupMD
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                ' kdmarkupMd, markupMd and jmdiscobatMd report ParamNames spelled exactly like
                ' their property names.
                Throw New ArgumentOutOfRangeException("kdmarkupMd", "kdmarkupMd can't be NULL")
            Else
                Me._kdmarkupMD = Value
            End If

        End Set
    End Property

    Public Property markupMd() As SqlTypes.SqlDouble
        Get
            Return Me._markupmd
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("markupMd", "markupMd can't be NULL")
            Else
                Me._markupmd = Value
            End If

        End Set
    End Property

    Public Property jmdiscobatMd() As SqlTypes.SqlDouble
        Get
            Return Me._jmdiscobatmd
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("jmdiscobatMd", "jmdiscobatMd can't be NULL")
            Else
                Me._jmdiscobatmd = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Unlike most properties here, kdcito has no Null check. It accepts SqlString.Null, so readers
    ''' must handle IsNull even after the value has been assigned.
    ''' </summary>
    Public Property kdcito() As SqlTypes.SqlString
        Get
            Return Me._kdcito
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' A Null assigned here replaces any earlier value.
            Me._kdcito = Value
        End Set
    End Property

    ''' <summary>
    ''' Like kdcito, kdpenyulit accepts SqlString.Null without complaint, so a Null value may be
    ''' either unset or deliberately cleared.
    ''' </summary>
    Public Property kdpenyulit() As SqlTypes.SqlString
        Get
            Return Me._kdpenyulit
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' Execute sends this value as @kdpenyulit. Clearing it to Null here makes the next
            ' Insert or Update send NULL.
            Me._kdpenyulit = Value
        End Set
    End Property

    Public Property IsMarkUpInstRI() As SqlTypes.SqlBoolean
        Get
            ' Each IsMarkUpInst flag and its MarkupInst value are set separately. Assigning
            ' MarkupInstRI, for example, does not set IsMarkUpInstRI, and the reverse is also
            ' true.
            Return Me._IsMarkUpInstRI
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsMarkUpInstRI", "IsMarkUpInstRI can't be NULL")
            Else
                Me._IsMarkUpInstRI = Value
            End If

        End Set
    End Property

    Public Property IsMarkUpInstRJ() As SqlTypes.SqlBoolean
        Get
            Return Me._IsMarkUpInstRJ
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsMarkUpInstRJ", "IsMarkUpInstRJ can't be NULL")
            Else
                Me._IsMarkUpInstRJ = Value
            End If

        End Set
    End Property

    Public Property IsMarkUpInstRD() As SqlTypes.SqlBoolean
        Get
            Return Me._IsMarkUpInstRD
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsMarkUpInstRD", "IsMarkUpInstRD can't be NULL")
            Else
                Me._IsMarkUpInstRD = Value
            End If

        End Set
    End Property

    Public Property IsMarkUpInstMD() As SqlTypes.SqlBoolean
        Get
            Return Me._IsMarkUpInstMD
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsMarkUpInstMD", "IsMarkUpInstMD can't be NULL")
            Else
                Me._IsMarkUpInstMD = Value
            End If

        End Set
    End Property

    Public Property IsMarkUpInstMCU() As SqlTypes.SqlBoolean
        Get
            Return Me._IsMarkUpInstMCU
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsMarkUpInstMCU", "IsMarkUpInstMCU can't be NULL")
            Else
                Me._IsMarkUpInstMCU = Value
            End If

        End Set
    End Property

    Public Property IsMarkUpInstFM() As SqlTypes.SqlBoolean
        Get
            Return Me._IsMarkUpInstFM
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsMarkUpInstFM", "IsMarkUpInstFM can't be NULL")
            Else
                Me._IsMarkUpInstFM = Value
            End If

        End Set
    End Property

    Public Property IsMarkUpInstLG() As SqlTypes.SqlBoolean
        Get
            Return Me._IsMarkUpInstLG
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("IsMarkUpInstLG", "IsMarkUpInstLG can't be NULL")
            Else
                Me._IsMarkUpInstLG = Value
            End If

        End Set
    End Property

    Public Property MarkupInstRI() As SqlTypes.SqlDouble
        Get
            Return Me._MarkUpInstRI
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("MarkupInstRI", "MarkupInstRI can't be NULL")
            Else
                Me._MarkUpInstRI = Value
            End If

        End Set
    End Property

    Public Property MarkupInstRJ() As SqlTypes.SqlDouble
        Get
            Return Me._MarkUpInstRJ
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("MarkupInstRJ", "MarkupInstRJ can't be NULL")
            Else
                Me._MarkUpInstRJ = Value
            End If

        End Set
    End Property

    Public Property MarkupInstRD() As SqlTypes.SqlDouble
        Get
            Return Me._MarkUpInstRD
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("MarkupInstRD", "MarkupInstRD can't be NULL")
            Else
                Me._MarkUpInstRD = Value
            End If

        End Set
    End Property

    Public Property MarkupInstMD() As SqlTypes.SqlDouble
        Get
            Return Me._MarkUpInstMD
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("MarkupInstMD", "MarkupInstMD can't be NULL")
            Else
                Me._MarkUpInstMD = Value
            End If

        End Set
    End Property

    Public Property MarkupInstMCU() As SqlTypes.SqlDouble
        Get
            Return Me._MarkUpInstMCU
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("MarkupInstMCU", "MarkupInstMCU can't be NULL")
            Else
                Me._MarkUpInstMCU = Value
            End If

        End Set
    End Property

    Public Property MarkupInstFM() As SqlTypes.SqlDouble
        Get
            Return Me._MarkUpInstFM
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("MarkupInstFM", "MarkupInstFM can't be NULL")
            Else
                Me._MarkUpInstFM = Value
            End If

        End Set
    End Property

    Public Property MarkupInstLG() As SqlTypes.SqlDouble
        Get
            Return Me._MarkUpInstLG
        End Get
        Set(ByVal Value As SqlTypes.SqlDouble)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("MarkupInstLG", "MarkupInstLG can't be NULL")
            Else
                Me._MarkUpInstLG = Value
            End If

        End Set
    End Property
    ''' <summary>
    ''' IsTarifFix also skips the Null check. SqlBoolean.Null is stored as given, and a Null read
    ''' back is never treated as False automatically.
    ''' </summary>
    Public Property IsTarifFix() As SqlTypes.SqlBoolean
        Get
            Return Me._isTarifFix
        End Get
        Set(ByVal Value As SqlTypes.SqlBoolean)
            ' Whatever is stored, including Null, goes out as @istariffix on the next Insert or
            ' Update.
            Me._isTarifFix = Value

        End Set
    End Property


    ''' <summary>
    ''' This is a plain Boolean, not a SqlBoolean, so it can never be Null and defaults to False.
    ''' SelectValidKontrakRekanan overwrites it whenever a contract row is found. A value set
    ''' through this property lasts only until the next successful lookup.
    ''' </summary>
    Public Property isControlCoverageLimit() As Boolean
        Get
            ' A False read here can mean the contract row held False, that no lookup has found a
            ' row yet, or that the last lookup failed before this column was read.
            Return Me._isControlCoverageLimit
        End Get
        Set(ByVal Value As Boolean)

            ' No validation is done. The next SelectValidKontrakRekanan call that returns a row
            ' replaces this value with the one from the database.
            Me._isControlCoverageLimit = Value


        End Set
    End Property
#End Region

End Class
