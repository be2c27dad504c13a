Imports System.Threading

Public Class StartTests
    ' The program's own start (the application framework's Main) creates frmMain, whose Shown
    ' event brings up frmLogin; DEMO/DEMO logs in, and closing the main form ends the run. After the
    ' login, the pages not shown before it (each tab's Results page) still get their windows.
    <Fact>
    Public Sub StartShowsLoginOverMainFormAndDemoLogsIn()
        Dim sawLogin As Boolean, mainTitle As String = Nothing, resultGrids As New List(Of Boolean)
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
                           ElseIf sawLogin AndAlso main IsNot Nothing AndAlso login Is Nothing AndAlso main.ssLoggedIn.Text.StartsWith("Current User") Then
                               poll.Stop()
                               mainTitle = main.Text
                               For Each page In {1, 0}
                                   main.TabControl1.SelectedIndex = page
                                   main.tabARP.SelectedIndex = 2 : main.tabLbx.SelectedIndex = 2
                                   Application.DoEvents()
                                   resultGrids.Add(If(page = 1, main.dgvARPItems, main.dgvLbxItems).IsHandleCreated)
                               Next
                               main.Close()
                           End If
                       End Sub
                   poll.Start()
                   ARP_Viewer.My.MyApplication.Main(New String() {})
               End Sub)
        Assert.True(sawLogin)
        Assert.Equal("Imaging (Demo Mode)", mainTitle)
        Assert.Equal({True, True}, resultGrids)
    End Sub
End Class
