Namespace Infrastructure.Control

    ''' <summary>
    ''' A radio button that can be turned off again: while Toggling (set through the
    ''' WICExtender's SetToggle), a click on the button that is already checked unchecks it,
    ''' leaving its group with no choice. It can carry a dependent control (ChildControl, or one
    ''' named ControlName on its form) that is enabled only while it is checked, and emptied when
    ''' it is unchecked if CanBeNull. ReadOnly keeps the user from changing it.
    ''' </summary>
    Public Class ToggleRadioButton
        Inherits RadioButton

        Private _toggling As Boolean
        Private _stillToggling As Boolean
        Private _canBeNull As Boolean
        Private _readOnly As Boolean
        Private _childControl As System.Windows.Forms.Control
        Private _controlName As String

        ''' <summary>
        ''' Whether a click on the checked button unchecks it.
        ''' </summary>
        Public Property Toggling() As Boolean
            Get
                Return _toggling
            End Get
            Set(ByVal value As Boolean)
                _toggling = value
            End Set
        End Property

        ''' <summary>
        ''' True while the button is being unchecked by a click, so CheckedChanged handlers can
        ''' tell a toggle-off from another button of the group being chosen.
        ''' </summary>
        Public Property StillToggling() As Boolean
            Get
                Return _stillToggling
            End Get
            Set(ByVal value As Boolean)
                _stillToggling = value
            End Set
        End Property

        ''' <summary>
        ''' Whether the dependent control's value is emptied when the button is unchecked.
        ''' </summary>
        Public Property CanBeNull() As Boolean
            Get
                Return _canBeNull
            End Get
            Set(ByVal value As Boolean)
                _canBeNull = value
            End Set
        End Property

        ''' <summary>
        ''' While True the user's clicks and keys do not change the button; code and data
        ''' bindings still can.
        ''' </summary>
        Public Property [ReadOnly]() As Boolean
            Get
                Return _readOnly
            End Get
            Set(ByVal value As Boolean)
                _readOnly = value
            End Set
        End Property

        ''' <summary>
        ''' The control enabled only while this button is checked.
        ''' </summary>
        Public Property ChildControl() As System.Windows.Forms.Control
            Get
                Return _childControl
            End Get
            Set(ByVal value As System.Windows.Forms.Control)
                _childControl = value
                DependentControl.Follow(value, Checked, False)
            End Set
        End Property

        ''' <summary>
        ''' The name of the dependent control on the button's form, used when ChildControl is not set.
        ''' </summary>
        Public Property ControlName() As String
            Get
                Return _controlName
            End Get
            Set(ByVal value As String)
                _controlName = value
            End Set
        End Property

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If _readOnly Then
                Return
            End If
            Dim wasChecked As Boolean = Checked
            MyBase.OnClick(e)
            If _toggling AndAlso wasChecked AndAlso Checked Then
                _stillToggling = True
                Try
                    Checked = False
                Finally
                    _stillToggling = False
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Mono checks a radio button that takes the focus while none of its group is checked,
        ''' also when the focus comes with a mouse press, so OnClick would take that click for a
        ''' toggle-off; as on the .NET Framework, a press leaves the choice to the click.
        ''' </summary>
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            Dim autoCheck As Boolean = Me.AutoCheck
            If System.Windows.Forms.Control.MouseButtons <> MouseButtons.None Then
                Me.AutoCheck = False
            End If
            Try
                MyBase.OnEnter(e)
            Finally
                Me.AutoCheck = autoCheck
            End Try
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If _readOnly AndAlso (e.KeyCode = Keys.Space OrElse e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Left OrElse e.KeyCode = Keys.Right) Then
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
            MyBase.OnCheckedChanged(e)
            DependentControl.Follow(DependentControl.Find(Me, _childControl, _controlName), Checked, _canBeNull)
        End Sub

    End Class

End Namespace
