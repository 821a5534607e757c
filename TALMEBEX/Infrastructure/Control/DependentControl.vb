Namespace Infrastructure.Control

    ''' <summary>
    ''' The control that goes with a toggle (a ToggleRadioButton or ToggleCheckBox): named
    ''' directly (ChildControl) or by its name (ControlName) on the toggle's form, it is enabled
    ''' only while the toggle is on.
    ''' </summary>
    Friend Module DependentControl

        ''' <summary>
        ''' The dependent control: the one given, else the control of that name on the toggle's
        ''' form (or its parent, before it is on a form), else Nothing.
        ''' </summary>
        Friend Function Find(ByVal toggle As System.Windows.Forms.Control, ByVal child As System.Windows.Forms.Control, ByVal name As String) As System.Windows.Forms.Control
            If child IsNot Nothing OrElse String.IsNullOrEmpty(name) Then
                Return child
            End If
            Dim scope As System.Windows.Forms.Control = If(CType(toggle.FindForm(), System.Windows.Forms.Control), toggle.Parent)
            If scope Is Nothing Then
                Return Nothing
            End If
            Return scope.Controls.Find(name, True).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Enables the dependent control while the toggle is on. Turned off with clear, its value
        ''' is emptied as well, so nothing is kept for a choice no longer made.
        ''' </summary>
        Friend Sub Follow(ByVal child As System.Windows.Forms.Control, ByVal isOn As Boolean, ByVal clear As Boolean)
            If child Is Nothing Then
                Return
            End If
            child.Enabled = isOn
            If isOn OrElse Not clear Then
                Return
            End If
            If TypeOf child Is WICDateTimePicker Then
                CType(child, WICDateTimePicker).NullableValue = Nothing
            ElseIf TypeOf child Is TextBoxBase Then
                child.Text = String.Empty
            ElseIf TypeOf child Is ComboBox Then
                CType(child, ComboBox).SelectedIndex = -1
            ElseIf TypeOf child Is CheckBox Then
                CType(child, CheckBox).Checked = False
            ElseIf TypeOf child Is RadioButton Then
                CType(child, RadioButton).Checked = False
            End If
        End Sub

    End Module

End Namespace
