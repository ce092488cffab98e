''' <summary>
''' Checks what a newly built POSLinkToOtherSystem turns on and reads from the config tables. Each
''' test edits the shared test database before it builds the link, and puts the seed value back in a
''' Finally block so later tests still see it. A NULL text setting is expected to load as an empty
''' string, and a NULL flag as False.
''' </summary>
Public Class FeatureTests

    <Fact>
    Public Sub EnabledSystemsLoadTheirSettings()
        Exec("UPDATE BuzzeBee_ConfigSetting SET MessageForVoidManualPayment = NULL")
        Dim link = NewLink()
        Assert.True(link.HasBuzzeBeeFeature)
        Assert.True(link.HasValueDesignCashCardFeature)
        Assert.True(link.HasiNetLogaFeature)
        Assert.Equal("http://localhost:28080/buzzebee", Setting(link, "BuzzeBee_Config", "WS_URL"))
        Assert.Equal("TERM01", Setting(link, "BuzzeBee_Config", "TerminalID"))
        Assert.Equal("", Setting(link, "BuzzeBee_Config", "ManualVoidMessage"))
        Assert.Equal("VDTERM0001", Setting(link, "ValueDesign_Config", "TerminalID"))
        Assert.Equal("posuser", Setting(link, "iNetLoga_Config", "UserName"))
        Exec("UPDATE ValueDesign_ConfigSetting SET IsUseServiceAPI = NULL")
        Try
            Assert.False(Setting(NewLink(), "ValueDesign_Config", "IsUseServiceAPI"))
        Finally
            Exec("UPDATE ValueDesign_ConfigSetting SET IsUseServiceAPI = 1")
        End Try
    End Sub

    <Fact>
    Public Sub UnavailableSystemStaysOff()
        ' Only SystemTypeID 3 is switched off, and the test expects that to drop the iNetLoga flag
        ' and leave its URL empty while BuzzeBee stays on.
        Exec("UPDATE LinkOtherSystemFeature SET IsAvailable = 0 WHERE SystemTypeID = 3")
        Try
            Dim link = NewLink()
            Assert.True(link.HasBuzzeBeeFeature)
            Assert.False(link.HasiNetLogaFeature)
            Assert.Equal("", Setting(link, "iNetLoga_Config", "URL"))
        Finally
            Exec("UPDATE LinkOtherSystemFeature SET IsAvailable = 1 WHERE SystemTypeID = 3")
        End Try
    End Sub

End Class
