Namespace Global.DRAVANIX.Common
    ''' <summary>Turns a DBNull column value into the empty value of the wanted type.</summary>
    Public NotInheritable Class ProcessNull

        ''' <summary>
        ''' The private constructor leaves only the shared functions usable.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function GetString(ByVal value As Object) As String
            If IsDBNull(value) OrElse value Is Nothing Then Return ""
            Return CStr(value)
        End Function

        ''' <summary>
        ''' DBNull and Nothing both give 0. Any other value goes through CDec, so text that is not a
        ''' number throws InvalidCastException.
        ''' </summary>
        Public Shared Function GetDecimal(ByVal value As Object) As Decimal
            If IsDBNull(value) OrElse value Is Nothing Then Return 0
            Return CDec(value)
        End Function

        ''' <summary>
        ''' CBool turns any nonzero number into True and also accepts the text "True" or "False".
        ''' </summary>
        Public Shared Function GetBoolean(ByVal value As Object) As Boolean
            If IsDBNull(value) OrElse value Is Nothing Then Return False
            Return CBool(value)
        End Function

    End Class
End Namespace
