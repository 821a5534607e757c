Imports System.Reflection
Imports System.Runtime.ExceptionServices

''' <summary>
''' Drives the modal dialogs of a run as a user would: each expected dialog, in the order they
''' show, gets a script that runs once it is the top window. A script runs from the message loop,
''' so it may open further dialogs (a link, a Yes/No box) that later expectations serve.
''' </summary>
Public NotInheritable Class Dialogs

    Private Shared ReadOnly _expected As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private Shared ReadOnly TimeLimit As TimeSpan = TimeSpan.FromSeconds(60)

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The next dialog to show is the view TView; script acts on it.
    ''' </summary>
    Public Shared Sub Expect(Of TView As Control)(ByVal script As Action(Of TView))
        _expected.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))( _
            Function(window) ViewIn(Of TView)(window) IsNot Nothing, _
            Sub(window) script(ViewIn(Of TView)(window))))
    End Sub

    ''' <summary>
    ''' The next dialog to show is a message box; check sees its text, then the button whose text
    ''' is answer (for example "Yes") is clicked.
    ''' </summary>
    Public Shared Sub ExpectMessage(ByVal answer As String, Optional ByVal check As Action(Of String) = Nothing)
        _expected.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))( _
            Function(window) AnswerButton(window, answer) IsNot Nothing, _
            Sub(window)
                If check IsNot Nothing Then
                    ' Mono draws a message box's text itself and keeps it in msgbox_text.
                    Dim text As FieldInfo = window.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                    check(window.Text & " " & If(text Is Nothing, String.Empty, CStr(text.GetValue(window))))
                End If
                AnswerButton(window, answer).PerformClick()
            End Sub))
    End Sub

    ''' <summary>
    ''' Runs action (which opens the dialogs) while the expected dialogs are served, then fails when
    ''' a script failed, a dialog stayed open past the time limit or an expected dialog never showed.
    ''' </summary>
    Public Shared Sub Drive(ByVal action As Action)
        Dim failure As Exception = Nothing
        Dim started As DateTime = DateTime.Now
        Dim busy As Boolean = False
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, _
            Sub()
                Dim top As Form = TopWindow()
                If failure IsNot Nothing OrElse DateTime.Now - started > TimeLimit Then
                    If failure Is Nothing Then
                        failure = New TimeoutException("A dialog stayed open: " & If(top Is Nothing, "none", top.Text))
                    End If
                    CloseAll()
                    Return
                End If
                If busy OrElse top Is Nothing OrElse _expected.Count = 0 OrElse Not _expected.Peek().Key(top) Then
                    Return
                End If
                Dim expectation = _expected.Dequeue()
                busy = True
                top.BeginInvoke(New MethodInvoker( _
                    Sub()
                        busy = False
                        Try
                            expectation.Value.Invoke(top)
                        Catch ex As Exception
                            failure = ex
                        End Try
                    End Sub))
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Dim left As Integer = _expected.Count
        _expected.Clear()
        If failure IsNot Nothing Then
            ExceptionDispatchInfo.Capture(failure).Throw()
        End If
        Assert.True(left = 0, left & " expected dialog(s) never showed.")
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Dim found As Control() = parent.Controls.Find(name, True)
        Assert.True(found.Length > 0, "No control " & name & " in " & parent.Name)
        Return CType(found(0), T)
    End Function

    Public Shared Sub Click(ByVal parent As Control, ByVal name As String)
        Dim button As Button = Find(Of Button)(parent, name)
        Assert.True(button.Enabled, name & " is disabled.")
        button.PerformClick()
    End Sub

    ''' <summary>
    ''' Types text into the field and leaves it, as a user tabbing on would.
    ''' </summary>
    Public Shared Sub TypeText(ByVal parent As Control, ByVal name As String, ByVal text As String)
        Dim field As Control = Find(Of Control)(parent, name)
        field.Focus()
        field.Text = text
        Raise(field, "OnLeave", EventArgs.Empty)
        Raise(field, "OnValidating", New System.ComponentModel.CancelEventArgs())
        Raise(field, "OnValidated", EventArgs.Empty)
    End Sub

    Public Shared Sub ClickLink(ByVal parent As Control, ByVal name As String)
        Dim link As LinkLabel = Find(Of LinkLabel)(parent, name)
        Assert.True(link.Enabled AndAlso link.Visible, name & " is not available.")
        Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
    End Sub

    ''' <summary>
    ''' Clicks the control (at point, else in its middle) with the X display's own mouse (Debian's
    ''' xdotool), as a user's hand would, and lets the program take the press and release.
    ''' </summary>
    Public Shared Sub MouseClick(ByVal target As Control, Optional ByVal point As Drawing.Point? = Nothing)
        Dim spot As Drawing.Point = target.PointToScreen(If(point, New Drawing.Point(target.Width \ 2, target.Height \ 2)))
        XDoTool("mousemove", CStr(spot.X), CStr(spot.Y), "click", "1")
    End Sub

    ''' <summary>
    ''' Types the text on the X display's own keyboard, into whatever holds the focus.
    ''' </summary>
    Public Shared Sub KeyboardType(ByVal text As String)
        XDoTool("type", "--delay", "20", text)
    End Sub

    ''' <summary>
    ''' Presses the key (xdotool's name for it, such as Return) on the X display's own keyboard,
    ''' then clicks the control in its middle; the dialog's own message loop takes both, in that
    ''' order, once the script has returned: under Mono only that loop, not Application.DoEvents,
    ''' lets the form pre-process a dialog key.
    ''' </summary>
    Public Shared Sub PressKeyThenClick(ByVal key As String, ByVal target As Control)
        Dim spot As Drawing.Point = target.PointToScreen(New Drawing.Point(target.Width \ 2, target.Height \ 2))
        SendToDisplay("key", key, "mousemove", CStr(spot.X), CStr(spot.Y), "click", "1")
    End Sub

    Private Shared Sub XDoTool(ByVal ParamArray args As String())
        SendToDisplay(args)
        Dim taken As DateTime = DateTime.Now.AddMilliseconds(300)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While DateTime.Now < taken
    End Sub

    Private Shared Sub SendToDisplay(ByVal ParamArray args As String())
        Using tool As Process = Process.Start(New ProcessStartInfo("xdotool", String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False})
            tool.WaitForExit()
            Assert.True(tool.ExitCode = 0, "xdotool " & String.Join(" ", args) & " failed.")
        End Using
    End Sub

    ''' <summary>
    ''' The text of the view's status bar.
    ''' </summary>
    Public Shared Function Status(ByVal view As Control) As String
        Return Find(Of StatusStrip)(view, "barBaseStatus").Items(0).Text
    End Function

    ''' <summary>
    ''' Calls the control's own On... method, as the control does when the user acts on it.
    ''' </summary>
    Friend Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {args.GetType()}, Nothing).Invoke(target, New Object() {args})
    End Sub

    Private Shared Function TopWindow() As Form
        Return Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
    End Function

    Private Shared Function ViewIn(Of TView As Control)(ByVal window As Form) As TView
        Return AllControls(window).OfType(Of TView)().FirstOrDefault()
    End Function

    Private Shared Function AnswerButton(ByVal window As Form, ByVal answer As String) As Button
        Return AllControls(window).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = answer)
    End Function

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Shared Sub CloseAll()
        For Each window As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            For Each view As Control In window.Controls.Cast(Of Control)().ToList()
                view.Dispose()
            Next
            window.Close()
        Next
    End Sub

End Class
