Imports System.Collections.Specialized

Namespace Global.DRAVANIX.SystemFramework
    ''' <summary>Typed reads of a configuration section's keys, with a default for an absent or unreadable key.</summary>
    Public NotInheritable Class ApplicationConfiguration

        ''' <summary>
        ''' The private constructor leaves only the shared overloads usable.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function ReadSetting(ByVal settings As NameValueCollection, ByVal key As String, ByVal defaultValue As String) As String
            Dim value As String = settings(key)
            ' Only an absent key falls back to the default. A key present with an empty value
            ' returns "".
            If value Is Nothing Then Return defaultValue
            Return value
        End Function

        Public Shared Function ReadSetting(ByVal settings As NameValueCollection, ByVal key As String, ByVal defaultValue As Integer) As Integer
            Dim value As Integer
            ' TryParse fails for an absent key, an empty value, text such as "4.2", or a number
            ' beyond Int32, and each of these gives defaultValue. Surrounding spaces are allowed,
            ' so " 42 " reads as 42.
            If Integer.TryParse(settings(key), value) Then Return value
            Return defaultValue
        End Function

        Public Shared Function ReadSetting(ByVal settings As NameValueCollection, ByVal key As String, ByVal defaultValue As Boolean) As Boolean
            Dim value As Boolean
            ' Only "true" or "false" in any letter case parse. A value of "1" or "yes" gives
            ' defaultValue.
            If Boolean.TryParse(settings(key), value) Then Return value
            Return defaultValue
        End Function

    End Class
End Namespace
