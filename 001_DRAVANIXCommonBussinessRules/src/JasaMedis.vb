Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports DRAVANIX.Medinfras.Common
Imports DRAVANIX.Medinfras.Common.Service
Imports DRAVANIX.Medinfras.Common.Audit

''' <summary>
''' Sends a registration number and an application code to a verification stored procedure and
''' returns the rows it produces. Both values must be set through the properties before the call.
''' </summary>
Public Class JasaMedis
    Inherits BRInteractionBase

#Region " Data Member "
    Private _noReg As String
    Private _app As String
#End Region

#Region " Method "
    ''' <summary>
    ''' The parameters are declared as fixed-length Char of sizes 15 and 5, so the server pads
    ''' shorter values with spaces. The field values are captured when each parameter is built. On
    ''' failure the method returns Nothing.
    ''' </summary>
    Public Function CekVerifikasiJasaMedis() As DataTable
        Dim cmd As New SqlCommand
        cmd.CommandText = "dbo.[sp_cekverifikasi_jasamedis]"
        cmd.CommandType = CommandType.StoredProcedure
        Dim myData As New DataTable("ri_bayar")
        Dim adapter As New SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try

            cmd.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _noReg))
            cmd.Parameters.Add(New SqlParameter("@app", SqlDbType.Char, 5, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Proposed, _app))

            _mainConnection.Open()
            adapter.Fill(myData)
            Return myData
        Catch ex As Exception
            Call ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            adapter.Dispose()
        End Try
    End Function
#End Region

#Region " Properties "
    Public Property NoReg() As SqlTypes.SqlString
        Get
            Return _noReg
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            ' A Null SqlString is rejected with ArgumentOutOfRangeException. Any other value is
            ' stored as a plain String, which the getter converts back to SqlString.
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("NoReg", "NoReg can't be NULL")
            End If
            _noReg = Value
        End Set
    End Property

    Public Property App() As SqlTypes.SqlString
        Get
            Return _app
        End Get
        Set(ByVal Value As SqlTypes.SqlString)
            If Value.IsNull Then
                Throw New ArgumentOutOfRangeException("App", "App can't be NULL")
            End If
            _app = Value
        End Set
    End Property

#End Region

End Class
