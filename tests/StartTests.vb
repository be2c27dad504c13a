Imports System.Threading

Public Class StartTests
    ' The program's own start (the application framework's Main) creates frmMain, whose Shown
    ' event brings up frmLogin; DEMO/DEMO logs in, and closing the main form ends the run.
    <Fact>
    Public Sub StartShowsLoginOverMainFormAndDemoLogsIn()
        Dim sawLogin As Boolean, mainTitle As String = Nothing
        RunSta(Sub()
                   Dim poll As New System.Windows.Forms.Timer With {.Interval = 200}
                   AddHandler poll.Tick,
                       Sub()
                           Dim login = Application.OpenForms.OfType(Of ARP_Viewer.frmLogin).FirstOrDefault()
                           Dim main = If(login IsNot Nothing OrElse sawLogin, Forms.frmMain, Nothing)
                           If login IsNot Nothing AndAlso login.Visible AndAlso main IsNot Nothing Then
                               sawLogin = True
                               login.txtUsername.Text = "demo"
                               login.txtPassword.Text = "DEMO"
                               login.OK.PerformClick()
                           ElseIf sawLogin AndAlso main IsNot Nothing AndAlso login Is Nothing Then
                               poll.Stop()
                               mainTitle = main.Text
                               main.Close()
                           End If
                       End Sub
                   poll.Start()
                   ARP_Viewer.My.MyApplication.Main(New String() {})
               End Sub)
        Assert.True(sawLogin)
        Assert.Equal("Imaging (Demo Mode)", mainTitle)
    End Sub
End Class
