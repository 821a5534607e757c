Namespace Infrastructure.Control

    ''' <summary>
    ''' A check box for a yes/no value that may also be unanswered. Selected is the value it
    ''' stands for: True or False, or Nothing when AllowNull and nothing was chosen (shown as the
    ''' indeterminate box); Reverse makes a checked box stand for False (a "not ..." question).
    ''' It can carry a dependent control (ChildControl, or one named ControlName on its form)
    ''' enabled only while it is checked; with ActiveControl, checking it takes the user to that
    ''' control. ReadOnly keeps the user from changing it.
    ''' </summary>
    Public Class ToggleCheckBox
        Inherits CheckBox

        Private _allowNull As Boolean
        Private _reverse As Boolean
        Private _readOnly As Boolean
        Private _activeControl As Boolean
        Private _childControl As System.Windows.Forms.Control
        Private _controlName As String

        ''' <summary>
        ''' Raised when Selected changes, for the data bindings of Selected.
        ''' </summary>
        Public Event SelectedChanged As EventHandler

        ''' <summary>
        ''' The value the box stands for. Setting Nothing shows the indeterminate box when
        ''' AllowNull, and the box for False otherwise.
        ''' </summary>
        Public Property Selected() As Boolean?
            Get
                If _allowNull AndAlso CheckState = CheckState.Indeterminate Then
                    Return Nothing
                End If
                Return Checked Xor _reverse
            End Get
            Set(ByVal value As Boolean?)
                If Not value.HasValue Then
                    If _allowNull Then
                        CheckState = CheckState.Indeterminate
                    Else
                        CheckState = If(_reverse, CheckState.Checked, CheckState.Unchecked)
                    End If
                Else
                    CheckState = If(value.Value Xor _reverse, CheckState.Checked, CheckState.Unchecked)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Whether the value may be left unanswered (Nothing).
        ''' </summary>
        Public Property AllowNull() As Boolean
            Get
                Return _allowNull
            End Get
            Set(ByVal value As Boolean)
                _allowNull = value
                If Not value AndAlso CheckState = CheckState.Indeterminate Then
                    Selected = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' When True a checked box stands for False and an unchecked one for True.
        ''' </summary>
        Public Property Reverse() As Boolean
            Get
                Return _reverse
            End Get
            Set(ByVal value As Boolean)
                Dim current As Boolean? = Selected
                _reverse = value
                Selected = current
            End Set
        End Property

        ''' <summary>
        ''' While True the user's clicks and keys do not change the box; code and data bindings
        ''' still can.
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
        ''' Whether checking the box by hand moves the focus to the dependent control.
        ''' </summary>
        Public Property ActiveControl() As Boolean
            Get
                Return _activeControl
            End Get
            Set(ByVal value As Boolean)
                _activeControl = value
            End Set
        End Property

        ''' <summary>
        ''' The control enabled only while the box is checked.
        ''' </summary>
        Public Property ChildControl() As System.Windows.Forms.Control
            Get
                Return _childControl
            End Get
            Set(ByVal value As System.Windows.Forms.Control)
                _childControl = value
                DependentControl.Follow(value, CheckState = CheckState.Checked, False)
            End Set
        End Property

        ''' <summary>
        ''' The name of the dependent control on the box's form, used when ChildControl is not set.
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
            MyBase.OnClick(e)
            Dim child As System.Windows.Forms.Control = DependentControl.Find(Me, _childControl, _controlName)
            If _activeControl AndAlso child IsNot Nothing AndAlso CheckState = CheckState.Checked Then
                child.Focus()
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If _readOnly AndAlso e.KeyCode = Keys.Space Then
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            If _readOnly AndAlso e.KeyCode = Keys.Space Then
                e.Handled = True
                Return
            End If
            MyBase.OnKeyUp(e)
        End Sub

        Protected Overrides Sub OnCheckStateChanged(ByVal e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            DependentControl.Follow(DependentControl.Find(Me, _childControl, _controlName), CheckState = CheckState.Checked, False)
            RaiseEvent SelectedChanged(Me, EventArgs.Empty)
        End Sub

    End Class

End Namespace
