Imports System.Reflection
Imports System.Threading
Imports ARP_Viewer

' Runs test code the way the program runs: on an STA thread with its own default form instances
' (My.Forms is kept per thread), answering each MessageBox that the code shows on the way.
Module TestSupport
    Public Answered As New List(Of String)
    ' The text of each MessageBox answered, in the same order.
    Public Said As New List(Of String)
    ' The button (its text without "&") that the next MessageBoxes are answered with; Nothing
    ' takes the box's default button.
    Public AnswerWith As String
    Public ReadOnly DataDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)

    Public ReadOnly Property Forms As ARP_Viewer.My.MyProject.MyForms
        Get
            Return ARP_Viewer.My.MyProject.Forms
        End Get
    End Property

    Public Sub RunSta(body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
                                AddHandler closer.Tick, Sub() AnswerMessageBoxes()
                                closer.Start()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    closer.Dispose()
                                    ' Forms are disposed here, on their thread: Mono's finalizer thread can't.
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        f.Dispose()
                                    Next
                                    For Each field In GetType(ARP_Viewer.My.MyProject.MyForms).GetFields(BindingFlags.Instance Or BindingFlags.Public)
                                        TryCast(field.GetValue(Forms), Form)?.Dispose()
                                    Next
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        If Not t.Join(TimeSpan.FromSeconds(90)) Then Throw New TimeoutException(String.Join(" | ", Answered))
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ' Mono shows a MessageBox as a form of its own; it is answered with its first button.
    Private Sub AnswerMessageBoxes()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Answered.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                Said.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                Dim choice = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = AnswerWith)
                If choice Is Nothing Then choice = CType(f.AcceptButton, Button)
                choice.PerformClick()
            End If
        Next
    End Sub

    ' Calls a member of the program that its own events call (handlers and routines are Private).
    Public Function CallPrivate(target As Object, name As String, ParamArray args() As Object) As Object
        Try
            Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ' Copies of the empty database files as shipped, put back by FreshDatabases before a test
    ' that registers or changes data, so that tests don't see each other's rows.
    Public Sub FreshDatabases()
        Dim pristine = Path.Combine(DataDir, "pristine")
        For Each name In {"ARP.sdf", "Lockbox.sdf", "Demo.sdf"}
            If Not File.Exists(Path.Combine(pristine, name)) Then
                Directory.CreateDirectory(pristine)
                File.Copy(Path.Combine(DataDir, name), Path.Combine(pristine, name))
            End If
            File.Copy(Path.Combine(pristine, name), Path.Combine(DataDir, name), True)
        Next
        If Directory.Exists(Path.Combine(DataDir, "Extract")) Then Directory.Delete(Path.Combine(DataDir, "Extract"), True)
    End Sub

    ' The rows a query gives in a local database file, each as "column 0/column 1", sorted.
    Public Function Rows(db As String, sql As String) As String
        Return String.Join(",", New clsDBconn().SQL_CE_Data_Reader(sql, "DataSource=" & DataDir & "\" & db).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0) & "/" & r(1)).OrderBy(Function(x) x))
    End Function

    ' Shows frmMain as the program does and answers its login dialog; returns once frmMain_Shown
    ' has finished (the status bar names the user). Runs on the test's STA thread.
    Public Function Login(user As String, password As String) As ARP_Viewer.frmMain
        Dim main = Forms.frmMain
        Dim fill As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler fill.Tick, Sub()
                                  Dim dlg = Application.OpenForms.OfType(Of ARP_Viewer.frmLogin).FirstOrDefault(Function(f) f.Visible)
                                  If dlg Is Nothing Then Return
                                  fill.Stop()
                                  dlg.txtUsername.Text = user
                                  dlg.txtPassword.Text = password
                                  dlg.OK.PerformClick()
                              End Sub
        fill.Start()
        main.Show()
        Dim until = Date.Now.AddSeconds(60)
        Do While Not main.ssLoggedIn.Text.StartsWith("Current User") AndAlso Date.Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        fill.Dispose()
        Return main
    End Function

    ' Answers the next file dialog (Mono's OpenFileDialog is a form of its own) with file, as typed
    ' into its file name box and opened.
    Public Sub PickFile(file As String)
        Dim pick As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler pick.Tick, Sub()
                                  Dim dlg = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "DialogForm" AndAlso f.Visible)
                                  If dlg Is Nothing Then Return
                                  pick.Dispose()
                                  AllControls(dlg).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                  CType(dlg.AcceptButton, Button).PerformClick()
                              End Sub
        pick.Start()
    End Sub

    Private Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Public Sub Click(form As Object, handler As String)
        CallPrivate(form, handler, form, EventArgs.Empty)
    End Sub
End Module
