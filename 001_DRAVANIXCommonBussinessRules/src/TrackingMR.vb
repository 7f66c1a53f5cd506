' Wraps the stored-procedure calls for a tracking log made of header rows keyed by NoTrRmHd and
' detail rows keyed by NoTrRmDt that point back to a header. Callers set the public properties
' first. Each data method then reads those shared fields, opens the inherited _mainConnection,
' runs one command and closes the connection in its Finally block. SelectNoTrHd and SelectNoTrDt
' build the next number for a date, which the caller can assign to NoTrRmHd or NoTrRmDt before
' calling InsertHd or InsertMutasi. Errors inside the Try blocks go to ExceptionManager.Publish
' and come back as False or Nothing.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports DRAVANIX.SystemFrameWork
Imports DRAVANIX.Common.SPParameters
Imports DRAVANIX.Common.TableNames
Imports DRAVANIX.Common.Common

''' <summary>
''' Between calls, the instance keeps nothing but the property fields. A reused instance therefore
''' sends whatever values are still set from earlier operations.
''' </summary>
Public Class TrackingMR
    Inherits BRInteractionBase
    ''' <summary>
    ''' NoTrRmHd identifies the header in InsertHd, UpdateHdRequest and SelectbyStatus, and
    ''' InsertMutasi sends it to tie a detail row to its header.
    ''' </summary>
    Private _NoTrRmHd, _NoTrRmDt, _Noreg As SqlString
    Private _Norm As SqlString
    Private _Type As SqlString
    Private _Status As SqlString
    Private _Tujuan As SqlString
    Private _Notes As SqlString
    Private _Pembawa As SqlString
    Private _PembawaMutasi As SqlString
    Private _Petugas As SqlString
    ''' <summary>
    ''' Holds the name of the stored procedure that InsertHd runs. It must be set before InsertHd is
    ''' called, and the procedure must accept the parameter set InsertHd sends for the chosen update
    ''' flag.
    ''' </summary>
    Private _Sp As SqlString
    Private _NamaPasien As SqlString

    Private _TglKeluar As SqlDateTime
    Private _TglKembali As SqlDateTime
    Private _TglMutasi As SqlDateTime

    ''' <summary>
    ''' Times are kept as strings, apart from the SqlDateTime dates, and are passed through without
    ''' any formatting or validation here.
    ''' </summary>
    Private _JamKeluar As SqlString
    Private _JamKembali As SqlString
    Private _JamMutasi As SqlString

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets the inherited ConnectionString. The parameterless constructor above leaves it unset.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Runs whatever procedure Sp names. The update flag only decides which parameters are sent:
    ''' True sends the seven status, date, time and Pembawa values, while False adds Norm, Noreg,
    ''' KdType, Tujuan and Petugas, giving twelve. The method returns True once ExecuteNonQuery
    ''' finishes, without looking at affected rows.
    ''' </summary>
    Public Function InsertHd(ByVal update As Boolean) As Boolean
        Dim cmd As SqlCommand = New SqlCommand

        ' This line runs before the Try. A null Sp therefore throws SqlNullValueException straight
        ' to the caller instead of being published and returning False. Trim removes spaces around
        ' the procedure name.
        cmd.CommandText = _Sp.Value.Trim
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                .Add(New SqlParameter("@NoTrRmHd", _NoTrRmHd))
                .Add(New SqlParameter("@Status", _Status))
                .Add(New SqlParameter("@TglKembali", _TglKembali))
                .Add(New SqlParameter("@JamKembali", _JamKembali))
                .Add(New SqlParameter("@TglKeluar", _TglKeluar))
                .Add(New SqlParameter("@JamKeluar", _JamKeluar))
                .Add(New SqlParameter("@Pembawa", _Pembawa))
                ' The identifying fields are sent only when update is False, so a procedure used
                ' with update True must not require them.
                If update = False Then
                    .Add(New SqlParameter("@Norm", _Norm))
                    .Add(New SqlParameter("@Noreg", _Noreg))
                    .Add(New SqlParameter("@KdType", _Type))
                    .Add(New SqlParameter("@Tujuan", _Tujuan))
                    .Add(New SqlParameter("@Petugas", _Petugas))
                End If
            End With

            ' The connection is opened only after every parameter is in place. The Finally block
            ' closes it and disposes the command whether execution succeeded or failed.
            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Any failure to open or execute is published and reported only as False, so the
            ' caller does not see the exception itself.
            ExceptionManager.Publish(ex)
            Return False
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Updates a header through a fixed procedure, keyed by NoTrRmHd, with Status, TglKembali,
    ''' JamKembali and Petugas. Unlike InsertHd, it ignores Sp and sends no TglKeluar, JamKeluar or
    ''' Pembawa.
    ''' </summary>
    Public Function UpdateHdRequest() As Boolean
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprsmr_UpdateHdRequest"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                .Add(New SqlParameter("@NoTrRmHd", _NoTrRmHd))
                .Add(New SqlParameter("@Status", _Status))
                .Add(New SqlParameter("@TglKembali", _TglKembali))
                .Add(New SqlParameter("@JamKembali", _JamKembali))
                .Add(New SqlParameter("@Petugas", _Petugas))
            End With

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Return False
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Adds one detail row under header NoTrRmHd. It uses NoTrRmDt, which SelectNoTrDt can supply,
    ''' together with the TglMutasi and JamMutasi pair.
    ''' </summary>
    Public Function InsertMutasi() As Boolean
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "dbo.[sprsmr_InsertDt]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                .Add(New SqlParameter("@NoTrRmHd", _NoTrRmHd))
                .Add(New SqlParameter("@NoTrRmDt", _NoTrRmDt))
                .Add(New SqlParameter("@TglMutasi", _TglMutasi))
                .Add(New SqlParameter("@JamMutasi", _JamMutasi))
                .Add(New SqlParameter("@Norm", _Norm))
                .Add(New SqlParameter("@Noreg", _Noreg))
                .Add(New SqlParameter("@KdType", _Type))
                .Add(New SqlParameter("@Tujuan", _Tujuan))
                .Add(New SqlParameter("@Notes", _Notes))
                ' The detail row takes PembawaMutasi here, not the header's Pembawa field.
                .Add(New SqlParameter("@Pembawa", _PembawaMutasi))
                .Add(New SqlParameter("@Petugas", _Petugas))
            End With

            _mainConnection.Open()
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
            Return False
        Finally
            _mainConnection.Close()
            cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds the next header number for the date in TglKeluar: "MR", then the date as yyMMdd, then
    ''' a four-digit count one past the number found in the procedure's first row. It returns
    ''' Nothing when the procedure returns no rows or when any step throws.
    ''' </summary>
    Public Function SelectNoTrHd() As String
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "sprsmr_SelectHdByTglKeluar"
        cmd.CommandType = CommandType.StoredProcedure

        Dim NoUrutMax As String
        Dim NoTr As String
        Dim sqlAdapter As SqlDataAdapter
        Dim tableNoBukti As New DataTable("MedRekLogHd")
        sqlAdapter = New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try
            ' TglKeluar must be set, because the same value drives both the lookup and the date
            ' part of the result.
            cmd.Parameters.Add("@tglKeluar", _TglKeluar)
            _mainConnection.Open()
            sqlAdapter.Fill(tableNoBukti)

            If tableNoBukti.Rows.Count > 0 Then
                ' Only the first row is read, and its number is treated as the latest one for that
                ' date.
                NoUrutMax = ProcessNull.GetString(tableNoBukti.Rows(0).Item("NoTrRmHd"))
                If Len(Trim(NoUrutMax)) > 0 Then
                    ' The last four characters are taken as the running count. For example, a
                    ' stored number ending in 0041 yields a result ending in 0042 after "MR" and
                    ' the six date digits. A count of 9999 becomes 10000, one character longer. A
                    ' non-numeric ending makes CInt throw, which is published and yields Nothing.
                    NoTr = "MR" & Format(_TglKeluar.Value, "yyMMdd") & Format(CInt(Right(NoUrutMax.Trim, 4)) + 1, "0###")
                Else
                    ' A returned row with a blank number starts the sequence at 0001. When there
                    ' is no row at all, this branch is never reached and the method returns
                    ' Nothing.
                    NoTr = "MR" & Format(_TglKeluar.Value, "yyMMdd") & Format(1, "0###")
                End If

                Return NoTr
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlAdapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Uses the same scheme as SelectNoTrHd, but keyed on TglMutasi and without the "MR" prefix.
    ''' The result is yyMMdd followed by a four-digit count, ten characters up to a count of 9999.
    ''' </summary>
    Public Function SelectNoTrDt() As String
        Dim cmd As SqlCommand = New SqlCommand
        cmd.CommandText = "sprsmr_SelectDtByTglMutasi"
        cmd.CommandType = CommandType.StoredProcedure

        Dim NoUrutMax As String
        Dim NoTr As String
        Dim sqlAdapter As SqlDataAdapter
        Dim tableNoBukti As New DataTable("MedRekLogDt")
        sqlAdapter = New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.Add("@tglMutasi", _TglMutasi)
            _mainConnection.Open()
            sqlAdapter.Fill(tableNoBukti)

            If tableNoBukti.Rows.Count > 0 Then
                ' Reads the first row's NoTrRmDt. If it is blank, numbering for that date starts
                ' at 0001.
                NoUrutMax = ProcessNull.GetString(tableNoBukti.Rows(0).Item("NoTrRmDt"))
                If Len(Trim(NoUrutMax)) > 0 Then
                    NoTr = Format(_TglMutasi.Value, "yyMMdd") & Format(CInt(Right(NoUrutMax.Trim, 4)) + 1, "0###")
                Else
                    NoTr = Format(_TglMutasi.Value, "yyMMdd") & Format(1, "0###")
                End If

                Return NoTr
            End If
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlAdapter.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows the procedure finds for Norm. On failure the exception is published and the
    ''' method returns Nothing rather than an empty table.
    ''' </summary>
    Public Function SelectOnePasienByNoRm() As DataTable
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprs_mr_view_pasien"
        cmd.CommandType = CommandType.StoredProcedure

        Dim table As New DataTable("pasien")
        Dim sqlAdapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                .Add(New SqlParameter("@norm", _Norm))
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
    ''' Reports whether any header row matches NoTrRmHd, Noreg and Norm with the given status. The
    ''' status comes from the argument, not the Status property. An exception is published and gives
    ''' False, the same result as no match.
    ''' </summary>
    Public Function SelectbyStatus(ByVal vStatus As SqlString) As Boolean
        Dim cmd As SqlCommand = New SqlCommand

        cmd.CommandText = "sprsmr_SelectByStatusHd"
        cmd.CommandType = CommandType.StoredProcedure

        Dim Table As New DataTable("MedRecHD")
        Dim sqlAdapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection

        Try
            With cmd.Parameters
                .Add(New SqlParameter("@NoTrRmHd", _NoTrRmHd))
                .Add(New SqlParameter("@Noreg", _Noreg))
                .Add(New SqlParameter("@Norm", _Norm))
                .Add(New SqlParameter("@Status", vStatus))
            End With

            _mainConnection.Open()
            sqlAdapter.Fill(Table)
            ' Any count above zero counts as a match; the row contents are not examined.
            If Table.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            sqlAdapter.Dispose()
        End Try
    End Function
    Public Property NamaPasien() As SqlString
        Get
            Return _NamaPasien
        End Get
        Set(ByVal value As SqlString)
            _NamaPasien = value
        End Set
    End Property

    ''' <summary>
    ''' Only InsertHd uses this value, as its CommandText.
    ''' </summary>
    Public Property Sp() As SqlString
        Get
            Return _Sp
        End Get
        Set(ByVal value As SqlString)
            _Sp = value
        End Set
    End Property

    Public Property NoTrRmHd() As SqlString
        Get
            Return _NoTrRmHd
        End Get
        Set(ByVal value As SqlString)
            _NoTrRmHd = value
        End Set
    End Property

    Public Property NoTrRmDt() As SqlString
        Get
            Return _NoTrRmDt
        End Get
        Set(ByVal value As SqlString)
            _NoTrRmDt = value
        End Set
    End Property

    Public Property Notes() As SqlString
        Get
            Return _Notes
        End Get
        Set(ByVal value As SqlString)
            _Notes = value
        End Set
    End Property

    Public Property Type() As SqlString
        Get
            Return _Type
        End Get
        Set(ByVal value As SqlString)
            _Type = value
        End Set
    End Property

    Public Property Tujuan() As SqlString
        Get
            Return _Tujuan
        End Get
        Set(ByVal value As SqlString)
            _Tujuan = value
        End Set
    End Property

    Public Property Status() As SqlString
        Get
            Return _Status
        End Get
        Set(ByVal value As SqlString)
            _Status = value
        End Set
    End Property

    Public Property Noreg() As SqlString
        Get
            Return _Noreg
        End Get
        Set(ByVal value As SqlString)
            _Noreg = value
        End Set
    End Property

    Public Property Norm() As SqlString
        Get
            Return _Norm
        End Get
        Set(ByVal value As SqlString)
            _Norm = value
        End Set
    End Property

    Public Property TglKeluar() As SqlDateTime
        Get
            Return _TglKeluar
        End Get
        Set(ByVal value As SqlDateTime)
            _TglKeluar = value
        End Set
    End Property

    Public Property JamKeluar() As SqlString
        Get
            Return _JamKeluar
        End Get
        Set(ByVal value As SqlString)
            _JamKeluar = value
        End Set
    End Property

    Public Property TglKembali() As SqlDateTime
        Get
            Return _TglKembali
        End Get
        Set(ByVal value As SqlDateTime)
            _TglKembali = value
        End Set
    End Property

    Public Property JamKembali() As SqlString
        Get
            Return _JamKembali
        End Get
        Set(ByVal value As SqlString)
            _JamKembali = value
        End Set
    End Property

    Public Property TglMutasi() As SqlDateTime
        Get
            Return _TglMutasi
        End Get
        Set(ByVal value As SqlDateTime)
            _TglMutasi = value
        End Set
    End Property

    Public Property JamMutasi() As SqlString
        Get
            Return _JamMutasi
        End Get
        Set(ByVal value As SqlString)
            _JamMutasi = value
        End Set
    End Property

    Public Property Pembawa() As SqlString
        Get
            Return _Pembawa
        End Get
        Set(ByVal value As SqlString)
            _Pembawa = value
        End Set
    End Property

    Public Property PembawaMutasi() As SqlString
        Get
            Return _PembawaMutasi
        End Get
        Set(ByVal value As SqlString)
            _PembawaMutasi = value
        End Set
    End Property

    Public Property Petugas() As SqlString
        Get
            Return _Petugas
        End Get
        Set(ByVal value As SqlString)
            _Petugas = value
        End Set
    End Property

End Class
