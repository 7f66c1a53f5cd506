' Reads transaction and diagnosis data for a registration. One method uses a stored procedure
' driven by the class's fields, and two take their keys as arguments. SelectDiagnosaAwalByNoreg
' needs NoReg, kdpoli and app to be set first, while the other two methods ignore the fields. Each
' call opens the inherited connection, fills a DataTable and closes the connection in Finally. On
' error, the exception is published and the method returns Nothing.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports DRAVANIX.SystemFrameWork
Imports DRAVANIX.Common.TableNames
Imports DRAVANIX.Common.SPParameters

Public Class Transaksi
    Inherits BRInteractionBase

    ''' <summary>
    ''' These fields start as SqlString.Null, and the property setters refuse Null. Once set, a
    ''' field can only be replaced by another non-null value.
    ''' </summary>
    Private _Noreg As SqlString
    Private _nobukti As SqlString
    Private _kdpoli As SqlString
    Private _app As SqlString

    Public Sub New()
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Sends noreg, kdpoli and app to the procedure. The setters guard only assignment, so a field
    ''' that was never set is sent with its initial Null value.
    ''' </summary>
    Public Function SelectDiagnosaAwalByNoreg() As DataTable
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "sprm_DiagPasien_SelectDiagAwalByNoreg"
        cmd.CommandType = CommandType.StoredProcedure

        Dim table As New DataTable("trans")
        Dim sqlAdapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            cmd.Parameters.Add("@noreg", _Noreg)
            cmd.Parameters.Add("@kdpoli", _kdpoli)
            cmd.Parameters.Add("@app", _app)
            _mainConnection.Open()
            sqlAdapter.Fill(table)

            Return table
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlAdapter.Dispose()
        End Try
    End Function

    Public Function Get_RJ_Transhd_With_Two_Parameter(ByVal noreg As String, ByVal noBukti As String, ByVal nmField As String) As DataTable
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "sprm_GetDynamic_RJ_Transhd_With_Two_Parameter"
        cmd.CommandType = CommandType.StoredProcedure

        'table
        Dim table As New DataTable("rj_Transhd")
        Dim sqlAdapter As New SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                .Add(New SqlParameter("@noreg", noreg))
                .Add(New SqlParameter("@noBukti", noBukti))
                .Add(New SqlParameter("@nmfield", nmField))
            End With

            _mainConnection.Open()
            sqlAdapter.Fill(table)

            Return table
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlAdapter.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Parameterized query that returns noBukti and kddokter for every rj_transhd row matching both
    ''' noreg and kdpoli. The table can hold several rows or none.
    ''' </summary>
    Public Function Get_No_Bukti_With_Two_Parameter(ByVal noreg As String, ByVal kdPoli As String) As DataTable
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "SELECT noBukti,kddokter FROM rj_transhd WHERE noreg = @noreg " & _
                            " and kdpoli = @kdpoli"
        cmd.CommandType = CommandType.Text

        'table
        Dim table As New DataTable("rj_Transhd")
        Dim sqlAdapter As New SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                .Add(New SqlParameter("@noreg", noreg))
                .Add(New SqlParameter("@kdpoli", kdPoli))
            End With

            _mainConnection.Open()
            sqlAdapter.Fill(table)

            Return table
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlAdapter.Dispose()
        End Try

    End Function

    Public Property NoReg() As SqlString
        Get
            Return _Noreg
        End Get

        Set(ByVal Value As SqlString)
            ' Only IsNull is checked; any other value is stored as given, without trimming or
            ' further validation.
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("NoReg", "NoReg can't be empty")
            _Noreg = Value
        End Set
    End Property

    Public Property NoBukti() As SqlString
        Get
            Return _nobukti
        End Get

        Set(ByVal Value As SqlString)
            ' Uses the same Null guard as NoReg.
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("NoBukti", "nobukti can't be empty")
            _nobukti = Value
        End Set
    End Property

    Public Property kdpoli() As SqlString
        Get
            Return _kdpoli
        End Get

        Set(ByVal Value As SqlString)
            ' The exception reports "Kode Poli" as the parameter name, not the property name.
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("Kode Poli", "Kode Poli can't be empty")
            _kdpoli = Value
        End Set
    End Property

    Public Property app() As SqlString
        Get
            Return _app
        End Get

        Set(ByVal Value As SqlString)
            ' Uses the same Null guard as the other properties. SelectDiagnosaAwalByNoreg sends
            ' this value as @app.
            If Value.IsNull Then Throw New ArgumentOutOfRangeException("app", "app can't be empty")
            _app = Value
        End Set
    End Property

End Class
