Namespace Global.DRAVANIX.Medinfras.Common
    Public NotInheritable Class Methods

        Private Sub New()
        End Sub

        ''' <summary>A setting of the setvar table, as SetVar.GetValue reads it.</summary>
        Public Shared Function GetSettingParameter(ByVal kode As String, ByVal app As String) As String
            Return New Global.DRAVANIX.Common.SetVar().GetValue(kode, app)
        End Function

    End Class
End Namespace
