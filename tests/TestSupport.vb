Imports System.Reflection
Imports System.Threading
Imports ARP_Viewer

' Runs test code the way the program runs: on an STA thread with its own default form instances
' (My.Forms is kept per thread), answering each MessageBox that the code shows on the way.
Module TestSupport
    Public Answered As New List(Of String)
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
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        f.Dispose()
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
                Answered.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & f.Text)
                f.AcceptButton.PerformClick()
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

    Public Sub Click(form As Object, handler As String)
        CallPrivate(form, handler, form, EventArgs.Empty)
    End Sub
End Module
