Namespace Global.MEDINFRASLic
    ''' <summary>Holds the licence state that HisConfiguration keeps; nothing here checks a licence.</summary>
    Public Class LicenseInfo
        Public Property IsValid As Boolean
    End Class
End Namespace
