Imports System.Configuration

''' <summary>The caller's part: loads the configuration, runs a few jobs and prints what comes back.</summary>
Module Program

    Sub Main()
        ConfigurationManager.GetSection("HisConfiguration")
        Console.WriteLine("Insurance service URL (setvar BPJS_URL): " & New SetVar().GetValue("BPJS_URL", "RS_"))
        Dim bpjs As New BPJSIntegration()
        bpjs.GetPesertaByNoKartu("0001234500011") : Console.WriteLine("Participant 0001234500011: " & bpjs.strNama & ", " & bpjs.nmStatusPeserta)
    End Sub

End Module
