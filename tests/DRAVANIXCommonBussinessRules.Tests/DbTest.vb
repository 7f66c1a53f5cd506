Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Threading

''' <summary>
''' Base of the tests that run against the stand-ins started by stubs/up: loads the caller's
''' configuration, as the caller does, and fills tables that no class writes.
''' </summary>
Public MustInherit Class DbTest

    Private Shared _counter As Integer = CInt(DateTime.Now.Ticks Mod 100000)

    Protected Sub New()
        ConfigurationManager.GetSection("HisConfiguration")
    End Sub

    ''' <summary>A key no other test uses in this run: prefix plus a counter (prefix + 6 characters).</summary>
    Protected Shared Function NewKey(ByVal prefix As String) As String
        Return prefix & (Interlocked.Increment(_counter) Mod 1000000).ToString("000000")
    End Function

    ''' <summary>Runs parameterised SQL; the values go in as @p0, @p1, ...</summary>
    Protected Shared Function Query(ByVal sql As String, ParamArray values() As Object) As DataTable
        Using cn As New SqlConnection(HisConfiguration.ConnectionString), cmd As New SqlCommand(sql, cn)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
            Next
            Dim dt As New DataTable()
            cn.Open()
            dt.Load(cmd.ExecuteReader())
            Return dt
        End Using
    End Function

End Class
