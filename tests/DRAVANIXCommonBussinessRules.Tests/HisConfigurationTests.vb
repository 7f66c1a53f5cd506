Imports System.Configuration
Imports System.Xml

Public Class HisConfigurationTests

    <Fact>
    Public Sub LoadsTheSectionOfTheConfigFile()
        ' Loading the section fills HisConfiguration's shared values from the config file, the
        ' same call that DbTest's constructor makes.
        ConfigurationManager.GetSection("HisConfiguration")
        Assert.Contains("127.0.0.1,14330", HisConfiguration.ConnectionString)
        Assert.Equal(11, HisConfiguration.SetVar_PPn)
        Assert.Equal("Arial", HisConfiguration.SetVar_FontName)
    End Sub

End Class
