' Wraps stored procedures for a header table keyed by a report code and a detail table keyed by
' that code plus a second code. Callers first set the properties, which keep the values in
' SqlTypes fields. They then call a select, insert, update or delete method, which copies the
' needed fields into parameters and runs the procedure on the inherited _mainConnection. Each
' method opens that connection itself and closes it in its Finally block, so calls must not
' overlap on one instance. A database error is caught and passed to ExceptionManager.Publish,
' after which the method ends without a Return and yields False or Nothing.
#Region " Imports "
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
#End Region

Public Class FieldReport
    Inherits BRInteractionBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' _kdreport is the report code for both header and detail calls: header methods read it
    ''' directly and detail methods read it through KdField, so one assignment serves both.
    ''' </summary>
    Private _kdreport, _nmreport, _keteranganhd As SqlString
    Private _kduser As SqlString
    Private _nmkduser As SqlString
    Private _keterangandt As SqlString
    Private _dttglcreate As SqlDateTime
    Private _aktifhd, _aktifdt As SqlBoolean
#End Region

#Region " Class Methods "
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets the base class's ConnectionString so the inherited connection is ready before the first
    ''' call; the parameterless constructor leaves that to the caller.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        Me.New()
        Me.ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Fills a table named StdFieldHd with the header rows the procedure returns; it takes no
    ''' parameters, so no property needs setting first.
    ''' </summary>
    Public Function selectAll_hd() As DataTable
        Dim command As New SqlCommand
        command.CommandText = "dbo.[sprs_StandardField_Header_SelectAll]"
        command.CommandType = CommandType.StoredProcedure

        Dim result As New DataTable("StdFieldHd")
        Dim adapter As New SqlDataAdapter(command)

        command.Connection = _mainConnection
        Try
            _mainConnection.Open()
            ' Fill finds the connection already open and leaves it open, so the Finally block is
            ' what closes it, after the Return value is fixed.
            adapter.Fill(result)
            Return result
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            command.Dispose()
            adapter.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Deletes the header row for _kdreport, so KdField must be set first. It returns True whenever
    ''' the procedure runs without error, however many rows it affects.
    ''' </summary>
    Public Function delete_hd() As Boolean
        Dim command As New SqlCommand

        command.CommandText = "sprs_StandardReport_Header_Delete"
        command.CommandType = CommandType.StoredProcedure

        command.Connection = _mainConnection
        Try

            ' The source column is empty and the command runs directly rather than through an
            ' adapter, so DataRowVersion.Proposed has no effect and the value comes from the last
            ' argument.
            command.Parameters.Add(New SqlParameter("@kdreport", SqlDbType.Char, 15, ParameterDirection.Input, _
             False, CType(0, [Byte]), CType(0, [Byte]), [String].Empty, DataRowVersion.Proposed, _kdreport))


            _mainConnection.Open()

            command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)

        Finally
            _mainConnection.Close()
            command.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other writers, this one uses AddWithValue, so each parameter's SQL type is
    ''' inferred from the SqlString or SqlBoolean field instead of being declared.
    ''' </summary>
    Public Function update_hd() As Boolean
        Dim command As New SqlCommand
        command.CommandText = "sprs_StandardReport_Header_Update"
        command.CommandType = CommandType.StoredProcedure
        command.Connection = _mainConnection

        Try
            command.Parameters.AddWithValue("@kdreport", _kdreport)
            command.Parameters.AddWithValue("@nmreport", _nmreport)
            command.Parameters.AddWithValue("@aktif", _aktifhd)
            ' Keteranganhd is the one header value whose setter accepts Null, so this is the
            ' header value that can be Null when sent.
            command.Parameters.AddWithValue("@keterangan", _keteranganhd)

            _mainConnection.Open()
            command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            command.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Removes one detail row identified by KdField and kdUser. Both must be set first, because
    ''' their getters simply return whatever the fields hold.
    ''' </summary>
    Public Function Delete_dt() As Boolean
        Dim command As New SqlCommand
        command.CommandText = "sprs_StandardReport_Detil_Delete"
        command.CommandType = CommandType.StoredProcedure
        command.Connection = _mainConnection

        Try


            command.Parameters.Add(New SqlParameter("@kdreport", SqlDbType.Char, 15, ParameterDirection.Input, _
                  False, CType(0, [Byte]), CType(0, [Byte]), [String].Empty, DataRowVersion.Proposed, _
                  KdField))

            ' The second key part comes from kdUser and goes out as @kode, the same name that the
            ' insert and update use.
            command.Parameters.Add(New SqlParameter("@kode", SqlDbType.Char, 15, ParameterDirection.Input, _
                   False, CType(0, [Byte]), CType(0, [Byte]), [String].Empty, DataRowVersion.Proposed, _
                   kdUser))

            _mainConnection.Open()
            command.ExecuteNonQuery()
            Return True

        Catch ex As Exception
            ExceptionManager.Publish(ex)

        Finally
            _mainConnection.Close()
            command.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' KdField and kdUser identify the row, and nmkduser, AktifDt and KeteranganDt carry its new
    ''' content, so all five should be set before the call.
    ''' </summary>
    Public Function Update_dt() As Boolean
        Dim command As New SqlCommand
        command.CommandText = "sprs_StandardReport_Detil_Update"
        command.CommandType = CommandType.StoredProcedure
        command.Connection = _mainConnection

        Try
            command.Parameters.Add(New SqlParameter("@kdreport", SqlDbType.Char, 15, ParameterDirection.Input, _
                        False, CType(0, [Byte]), CType(0, [Byte]), Nothing, DataRowVersion.Proposed, _
                       KdField))

            command.Parameters.Add(New SqlParameter("@kode", SqlDbType.Char, 15, ParameterDirection.Input, _
                  False, CType(0, [Byte]), CType(0, [Byte]), Nothing, DataRowVersion.Proposed, _
                  kdUser))

            ' Using Current here and Proposed on the key parameters changes nothing, since no
            ' source column is bound.
            command.Parameters.Add(New SqlParameter("@nama", SqlDbType.VarChar, 100, ParameterDirection.Input, _
           False, CType(0, [Byte]), CType(0, [Byte]), Nothing, DataRowVersion.Current, _
           nmkduser))

            ' Sent as Bit with precision 1; the value comes from the SqlBoolean in AktifDt.
            command.Parameters.Add(New SqlParameter("@aktif", SqlDbType.Bit, 1, ParameterDirection.Input, _
                 False, CType(1, [Byte]), CType(0, [Byte]), Nothing, DataRowVersion.Current, _
                 AktifDt))

            ' The declared size of 50 bounds the description text sent for the detail row.
            command.Parameters.Add(New SqlParameter("@keterangan", SqlDbType.VarChar, 50, ParameterDirection.Input, _
                  False, CType(0, [Byte]), CType(0, [Byte]), Nothing, DataRowVersion.Current, _
                  KeteranganDt))

            _mainConnection.Open()
            command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            command.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sends the same five parameters as Update_dt, in the same order, so the same property values
    ''' serve both calls.
    ''' </summary>
    Public Function Insert_dt() As Boolean
        Dim command As New SqlCommand
        command.CommandText = "sprs_StandardReport_Detil_Insert"
        command.CommandType = CommandType.StoredProcedure
        command.Connection = _mainConnection

        Try

            command.Parameters.Add(New SqlParameter("@kdreport", SqlDbType.Char, 15, ParameterDirection.Input, _
             False, CType(0, [Byte]), CType(0, [Byte]), Nothing, DataRowVersion.Proposed, _
            KdField))

            command.Parameters.Add(New SqlParameter("@kode", SqlDbType.Char, 15, ParameterDirection.Input, _
                   False, CType(0, [Byte]), CType(0, [Byte]), Nothing, DataRowVersion.Proposed, _
                   kdUser))

            command.Parameters.Add(New SqlParameter("@nama", SqlDbType.VarChar, 100, ParameterDirection.Input, _
            False, CType(0, [Byte]), CType(0, [Byte]), Nothing, DataRowVersion.Current, _
            nmkduser))

            command.Parameters.Add(New SqlParameter("@aktif", SqlDbType.Bit, 1, ParameterDirection.Input, _
                 False, CType(1, [Byte]), CType(0, [Byte]), Nothing, DataRowVersion.Current, _
                 AktifDt))

            command.Parameters.Add(New SqlParameter("@keterangan", SqlDbType.VarChar, 50, ParameterDirection.Input, _
                   False, CType(0, [Byte]), CType(0, [Byte]), Nothing, DataRowVersion.Current, _
                   KeteranganDt))

            _mainConnection.Open()
            command.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ExceptionManager.Publish(ex)

        Finally
            _mainConnection.Close()
            command.Dispose()


        End Try
    End Function


    ''' <summary>
    ''' Returns every detail row, unfiltered, in a table named stdfielddt, the same name
    ''' SelectByKdField gives its result.
    ''' </summary>
    Public Function SelectAll_dt() As DataTable
        Dim command As New SqlCommand
        command.CommandText = "sprs_StandardReport_Detil_SelectAll"
        command.CommandType = CommandType.StoredProcedure

        Dim result As New DataTable("stdfielddt")
        Dim adapter As New SqlDataAdapter(command)

        command.Connection = _mainConnection
        Try
            _mainConnection.Open()
            adapter.Fill(result)
            Return result
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            command.Dispose()
            adapter.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Returns only the detail rows for the report code in _kdreport, so KdField must be set before
    ''' the call.
    ''' </summary>
    Public Function SelectByKdField() As DataTable
        Dim command As New SqlCommand
        command.CommandText = "sprs_StandardReport_Detil_SelectByKdfield"
        command.CommandType = CommandType.StoredProcedure

        Dim result As New DataTable("stdfielddt")
        Dim adapter As New SqlDataAdapter(command)

        command.Connection = _mainConnection
        Try
            ' The adapter was built around this command object, so a parameter added here before
            ' Fill is used by the query.
            command.Parameters.Add(New SqlParameter("@kdreport", SqlDbType.Char, 15, ParameterDirection.Input, _
              False, CType(0, [Byte]), CType(0, [Byte]), [String].Empty, DataRowVersion.Proposed, _
             _kdreport))

            _mainConnection.Open()
            adapter.Fill(result)
            Return result
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            command.Dispose()
            adapter.Dispose()
        End Try
    End Function

#End Region
#Region " Class Property Declarations "
    ''' <summary>
    ''' Exposes the report code under the name KdField. A Null value raises
    ''' ArgumentOutOfRangeException and leaves the previous code in place.
    ''' </summary>
    Public Property KdField() As SqlString
        Get
            Return Me._kdreport
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KdField", "KdField can't be NULL")
            Else
                _kdreport = Value
            End If
        End Set
    End Property
    Public Property NmField() As SqlString
        Get
            Return Me._nmreport
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NmField", "NmField can't be NULL")
            Else
                _nmreport = Value
            End If
        End Set
    End Property
    Public Property TglCreate() As SqlDateTime
        Get
            Return Me._dttglcreate
        End Get
        Set(ByVal Value As SqlDateTime)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("TglCreate", "TglCreate can't be NULL")
            Else
                _dttglcreate = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Holds the header flag sent by update_hd. Both AktifHd and AktifDt name the parameter Aktif
    ''' in their exception, so the message alone does not show which setter failed.
    ''' </summary>
    Public Property AktifHd() As SqlBoolean
        Get
            Return Me._aktifhd
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Aktif", "Aktif can't be NULL")
            Else
                _aktifhd = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The only setter without a Null check, so a Null description can reach update_hd.
    ''' </summary>
    Public Property Keteranganhd() As SqlString
        Get
            Return Me._keteranganhd
        End Get
        Set(ByVal Value As SqlString)
            _keteranganhd = Value
        End Set
    End Property
    ''' <summary>
    ''' A Null value raises ArgumentOutOfRangeException; this value is required by all three detail
    ''' writers.
    ''' </summary>
    Public Property kdUser() As SqlString
        Get
            Return Me._kduser
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("kdUser", "kdUser can't be NULL")
            Else
                _kduser = Value
            End If
        End Set
    End Property
    Public Property nmkduser() As SqlString
        Get
            Return Me._nmkduser
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("nmkduser", "nmkduser can't be NULL")
            Else
                _nmkduser = Value
            End If
        End Set
    End Property
    Public Property AktifDt() As SqlBoolean
        Get
            Return Me._aktifdt
        End Get
        Set(ByVal Value As SqlBoolean)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("Aktif", "Aktif can't be NULL")
            Else
                _aktifdt = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Unlike the header description, the detail description rejects Null, so Insert_dt and
    ''' Update_dt never receive a Null here through the setter.
    ''' </summary>
    Public Property KeteranganDt() As SqlString
        Get
            Return Me._keterangandt
        End Get
        Set(ByVal Value As SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("KeteranganDt", "KeteranganDt can't be NULL")
            Else
                _keterangandt = Value
            End If
        End Set
    End Property
#End Region
End Class
