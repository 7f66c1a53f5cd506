Imports DRAVANIX.Common.BussinessRules
Imports DRAVANIX.SystemFramework

Namespace Global.DRAVANIX.Common
    Public NotInheritable Class ExceptionManager

        Private Sub New()

        End Sub

        ''' <summary>
        ''' Rethrows a plain Exception carrying the message only; the original type and stack trace
        ''' are dropped.
        ''' </summary>
        Public Shared Sub Publish(ByVal e As Exception)
            ' publish exception by using applicationlog
            ApplicationLog.WriteError(e.Message)
            ' the line below throws exception so that it can be caught by dispatcher   
            Throw New Exception(e.Message)
        End Sub

    End Class
End Namespace
