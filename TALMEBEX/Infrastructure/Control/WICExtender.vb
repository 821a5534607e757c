Imports System.ComponentModel
Imports WinControl = System.Windows.Forms.Control

Namespace Infrastructure.Control

    ''' <summary>
    ''' Adds the screens' conventions to ordinary controls:
    ''' - SetRequired marks the label of a required field: its text starts with "*" and shows in
    '''   red (the mark stays when the text is changed later); not required, the label is as it was;
    ''' - SetNeverResize keeps a label at its size when the mark changes its text;
    ''' - SetToggle lets a checked radio button be unchecked by clicking it again;
    ''' - SetValueType, SetCanBeNegative and SetIntegerLength limit what can be typed into a text
    '''   box: the characters of an AcceptedType, no leading minus sign, at most so many digits.
    ''' </summary>
    Public Class WICExtender
        Inherits Component

        Private Class Settings
            Public Required As Boolean
            ''' <summary>Whether the "*" of the mark is in the text.</summary>
            Public Marked As Boolean
            ''' <summary>Whether the text shows in the mark's red; NormalForeColor holds the colour before.</summary>
            Public Coloured As Boolean
            Public NormalForeColor As Color
            Public NeverResize As Boolean
            Public Toggle As Boolean
            Public PressedWhileChecked As Boolean
            Public Pressed As Boolean
            Public JustChecked As Boolean
            Public ValueType As AcceptedType = AcceptedType.None
            Public CanBeNegative As Boolean = True
            Public IntegerLength As Byte
            Public WatchesText As Boolean
            Public WatchesToggle As Boolean
            Public WatchesKeys As Boolean
        End Class

        Private ReadOnly _settings As New Dictionary(Of WinControl, Settings)
        Private _applying As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Made by a form's designer code, the extender goes with the form's components.
        ''' </summary>
        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            container.Add(Me)
        End Sub

        Private Function SettingsOf(ByVal target As WinControl) As Settings
            Dim found As Settings = Nothing
            If Not _settings.TryGetValue(target, found) Then
                found = New Settings
                _settings.Add(target, found)
            End If
            Return found
        End Function

#Region " Required "

        ''' <summary>
        ''' Marks (or unmarks) the label of a field as required.
        ''' </summary>
        Public Sub SetRequired(ByVal target As WinControl, ByVal required As Boolean)
            Dim entry As Settings = SettingsOf(target)
            entry.Required = required
            If Not entry.WatchesText Then
                entry.WatchesText = True
                AddHandler target.TextChanged, AddressOf RequiredTextChanged
            End If
            ApplyMark(target, entry)
        End Sub

        ''' <summary>
        ''' Whether a label keeps its size when marked; by default an auto-sized label grows to
        ''' show the mark.
        ''' </summary>
        Public Sub SetNeverResize(ByVal target As WinControl, ByVal neverResize As Boolean)
            SettingsOf(target).NeverResize = neverResize
        End Sub

        Private Sub RequiredTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not _applying Then
                Dim target As WinControl = CType(sender, WinControl)
                Dim entry As Settings = SettingsOf(target)
                ' Text set by the screen replaces the marked text: the mark is added again.
                entry.Marked = entry.Marked AndAlso target.Text.StartsWith("*", StringComparison.Ordinal)
                ApplyMark(target, entry)
            End If
        End Sub

        Private Sub ApplyMark(ByVal target As WinControl, ByVal entry As Settings)
            Dim text As String = If(target.Text, String.Empty)
            Dim wanted As String = text
            If entry.Required Then
                If Not entry.Marked AndAlso Not text.StartsWith("*", StringComparison.Ordinal) Then
                    wanted = "*" & text
                End If
                entry.Marked = True
                If Not entry.Coloured Then
                    entry.NormalForeColor = target.ForeColor
                    entry.Coloured = True
                End If
                target.ForeColor = Color.Red
            Else
                If entry.Marked AndAlso text.StartsWith("*", StringComparison.Ordinal) Then
                    wanted = text.Substring(1)
                End If
                entry.Marked = False
                If entry.Coloured Then
                    target.ForeColor = entry.NormalForeColor
                    entry.Coloured = False
                End If
            End If
            If wanted = text Then
                Return
            End If
            _applying = True
            Try
                Dim label As Label = TryCast(target, Label)
                If entry.NeverResize AndAlso label IsNot Nothing AndAlso label.AutoSize Then
                    Dim size As Size = label.Size
                    label.AutoSize = False
                    label.Size = size
                End If
                target.Text = wanted
            Finally
                _applying = False
            End Try
        End Sub

#End Region

#Region " Toggle "

        ''' <summary>
        ''' Lets a checked radio button be unchecked by clicking it again (or not).
        ''' </summary>
        Public Sub SetToggle(ByVal target As RadioButton, ByVal toggle As Boolean)
            Dim own As ToggleRadioButton = TryCast(target, ToggleRadioButton)
            If own IsNot Nothing Then
                own.Toggling = toggle
                Return
            End If
            Dim entry As Settings = SettingsOf(target)
            entry.Toggle = toggle
            If Not entry.WatchesToggle Then
                entry.WatchesToggle = True
                AddHandler target.MouseDown, AddressOf ToggleMouseDown
                AddHandler target.KeyDown, AddressOf ToggleKeyDown
                AddHandler target.CheckedChanged, AddressOf ToggleCheckedChanged
                AddHandler target.Click, AddressOf ToggleClick
            End If
        End Sub

        ''' <summary>
        ''' A button that the press itself checked (Mono checks a radio button that takes the
        ''' focus while none of its group is checked) was not checked before the press.
        ''' </summary>
        Private Sub ToggleMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim entry As Settings = SettingsOf(CType(sender, WinControl))
            entry.Pressed = True
            entry.PressedWhileChecked = CType(sender, RadioButton).Checked AndAlso Not entry.JustChecked
        End Sub

        Private Sub ToggleKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Space Then
                Dim entry As Settings = SettingsOf(CType(sender, WinControl))
                entry.Pressed = True
                entry.PressedWhileChecked = CType(sender, RadioButton).Checked
            End If
        End Sub

        ''' <summary>
        ''' A button checked by anything but a press of its own (code, a binding, the arrow keys)
        ''' is marked as just checked until the messages waiting have been handled, so the click
        ''' that checked it is not taken for a click on a checked button.
        ''' </summary>
        Private Sub ToggleCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim radio As RadioButton = CType(sender, RadioButton)
            If Not radio.Checked Then
                Return
            End If
            Dim entry As Settings = SettingsOf(radio)
            entry.JustChecked = True
            If radio.IsHandleCreated Then
                radio.BeginInvoke(New MethodInvoker(Sub() entry.JustChecked = False))
            End If
        End Sub

        Private Sub ToggleClick(ByVal sender As Object, ByVal e As EventArgs)
            Dim radio As RadioButton = CType(sender, RadioButton)
            Dim entry As Settings = SettingsOf(radio)
            Dim wasChecked As Boolean = If(entry.Pressed, entry.PressedWhileChecked, Not entry.JustChecked)
            entry.Pressed = False
            entry.JustChecked = False
            If entry.Toggle AndAlso wasChecked AndAlso radio.Checked Then
                radio.Checked = False
            End If
        End Sub

#End Region

#Region " Typing "

        ''' <summary>
        ''' The characters the text box takes.
        ''' </summary>
        Public Sub SetValueType(ByVal target As WinControl, ByVal valueType As AcceptedType)
            WatchKeys(target).ValueType = valueType
        End Sub

        ''' <summary>
        ''' Whether the text box takes a minus sign as its first character.
        ''' </summary>
        Public Sub SetCanBeNegative(ByVal target As WinControl, ByVal canBeNegative As Boolean)
            WatchKeys(target).CanBeNegative = canBeNegative
        End Sub

        ''' <summary>
        ''' The most digits the text box takes; 0 for no limit.
        ''' </summary>
        Public Sub SetIntegerLength(ByVal target As WinControl, ByVal integerLength As Byte)
            WatchKeys(target).IntegerLength = integerLength
        End Sub

        Private Function WatchKeys(ByVal target As WinControl) As Settings
            Dim entry As Settings = SettingsOf(target)
            If Not entry.WatchesKeys Then
                entry.WatchesKeys = True
                AddHandler target.KeyPress, AddressOf TypingKeyPress
            End If
            Return entry
        End Function

        Private Sub TypingKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If Char.IsControl(e.KeyChar) Then
                Return
            End If
            Dim target As WinControl = CType(sender, WinControl)
            Dim entry As Settings = SettingsOf(target)
            Dim admitted As Char? = AcceptedTypeRules.Admit(entry.ValueType, e.KeyChar)
            If Not admitted.HasValue Then
                e.Handled = True
                Return
            End If
            Dim box As TextBoxBase = TryCast(target, TextBoxBase)
            Dim start As Integer = If(box Is Nothing, target.Text.Length, box.SelectionStart)
            Dim selected As Integer = If(box Is Nothing, 0, box.SelectionLength)
            If e.KeyChar = "-"c AndAlso Not entry.CanBeNegative AndAlso start = 0 Then
                e.Handled = True
                Return
            End If
            If entry.IntegerLength > 0 AndAlso Char.IsDigit(e.KeyChar) Then
                Dim text As String = If(target.Text, String.Empty)
                Dim kept As String = text.Remove(Math.Min(start, text.Length), Math.Min(selected, Math.Max(0, text.Length - start)))
                If kept.Count(Function(c) Char.IsDigit(c)) >= entry.IntegerLength Then
                    e.Handled = True
                    Return
                End If
            End If
            e.KeyChar = admitted.Value
        End Sub

#End Region

    End Class

End Namespace
