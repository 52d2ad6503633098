''' <summary>
''' Runs the program's own Form1, its default instance as the other forms reach it, on a UI thread
''' of its own, with the settings made afresh from database1.sql.
''' </summary>
Module Ui

    Private form As ValleRia.Form1

    Public Function Main() As ValleRia.Form1
        If form Is Nothing Then
            File.Delete(Path.Combine(Application.StartupPath, "database1.mdb"))
            Dim shown As New ManualResetEvent(False)
            Dim thread As New Thread(Sub()
                                         form = ValleRia.My.MyProject.Forms.Form1
                                         AddHandler form.Shown, Sub() shown.Set()
                                         Application.Run(form)
                                     End Sub)
            thread.SetApartmentState(ApartmentState.STA)
            thread.IsBackground = True
            thread.Start()
            shown.WaitOne()
        End If
        Return form
    End Function

    Public Function Run(Of T)(ByVal action As Func(Of ValleRia.Form1, T)) As T
        Return CType(Main().Invoke(Function() action(form)), T)
    End Function

    Public Sub Run(ByVal action As Action(Of ValleRia.Form1))
        Main().Invoke(Sub() action(form))
    End Sub

    ' For actions that open a modal window, which holds the UI thread until it closes.
    Public Sub Post(ByVal action As Action(Of ValleRia.Form1))
        Main().BeginInvoke(Sub() action(form))
    End Sub

    Public Function WaitFor(ByVal condition As Func(Of ValleRia.Form1, Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until Run(condition)
            If Now > deadline Then Return False
            Thread.Sleep(100)
        Loop
        Return True
    End Function

    Public Function OpenForm(Of T As Form)(Optional ByVal seconds As Integer = 10) As T
        Dim found As T = Nothing
        WaitFor(Function(f)
                    found = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                    Return found IsNot Nothing
                End Function, seconds)
        Return found
    End Function

    ' Waits for a message box, clicks its button and gives back its text.
    Public Function Answer(ByVal button As String) As String
        Dim box As Form = Nothing
        Assert.True(WaitFor(Function(f)
                                box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = "MessageBoxForm")
                                Return box IsNot Nothing
                            End Function), "no message box")
        Return Run(Function(f)
                       Dim text As String = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                       box.Controls.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
                       Return text
                   End Function)
    End Function

    ' Back to the cover, with the settings of database1.sql.
    Public Sub Reset()
        Main()
        File.Delete(Path.Combine(Application.StartupPath, "database1.mdb"))
        Run(Sub(f)
                f.Returntologinscreen()
                ValleRia.Module1.getServerIPandPortNo()
                f.lblfeedback.Text = ""
            End Sub)
    End Sub

    ' Logs on as pay after use, or with a contract where there is a second box; modal where the
    ' log on opens a window that holds it.
    Public Sub Logon(ByVal top As String, Optional ByVal bottom As String = Nothing, Optional ByVal modal As Boolean = False)
        Dim logging As Action(Of ValleRia.Form1) = Sub(f)
                                                       If bottom Is Nothing Then f.Rdowillpayafter.Checked = True Else f.RdoHaveContract.Checked = True
                                                       f.txtTop.Text = top
                                                       f.txtBottom.Text = bottom
                                                       f.cmdlogon.PerformClick()
                                                   End Sub
        If modal Then Post(logging) Else Run(logging)
    End Sub

    Public Sub LogOff()
        Post(Sub(f) f.cmdLogoff.PerformClick())
        Assert.Equal("Are you sure you wan't to log off?", Answer("Yes"))
        Assert.True(WaitFor(Function(f) f.Panel1.Visible))
    End Sub

    Public Function Feedback() As String
        Return Run(Function(f) f.lblfeedback.Text)
    End Function

End Module
