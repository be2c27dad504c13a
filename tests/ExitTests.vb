Imports ARP_Viewer.My

Public Class ExitTests
    ' Closing the main window asks "Want to Exit?"; Yes stores the selected tab, and in Demo puts
    ' back the company codes that the Demo login replaced, and the next start opens on that tab.
    <Fact>
    Public Sub ExitRemembersTabAndCompanyCodes()
        MySettings.Default.LbxCompanyCode = "ACME"
        MySettings.Default.ARPCompanyCode = "ACME"
        RunSta(Sub()
                   Dim main = Login("DEMO", "DEMO")
                   Assert.Equal("DEMO", MySettings.Default.LbxCompanyCode)
                   main.TabControl1.SelectedIndex = 1
                   AnswerWith = "Yes"
                   main.Close()
                   AnswerWith = Nothing
               End Sub)
        Assert.Equal("1", MySettings.Default.LastUsedApp)
        Assert.Equal("ACME", MySettings.Default.LbxCompanyCode)
        Assert.Equal("ACME", MySettings.Default.ARPCompanyCode)
        RunSta(Sub() Assert.Equal(1, Login("DEMO", "DEMO").TabControl1.SelectedIndex))
        MySettings.Default.LastUsedApp = ""
    End Sub
End Class
