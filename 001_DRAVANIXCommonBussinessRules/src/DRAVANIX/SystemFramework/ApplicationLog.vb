Namespace Global.DRAVANIX.SystemFramework
    Public NotInheritable Class ApplicationLog

        Private Sub New()
        End Sub

        ''' <summary>Writes an error message to the trace listeners.</summary>
        Public Shared Sub WriteError(ByVal message As String)
            Trace.TraceError(message)
        End Sub

    End Class
End Namespace
