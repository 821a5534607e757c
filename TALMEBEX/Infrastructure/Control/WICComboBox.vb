Namespace Infrastructure.Control

    ''' <summary>
    ''' The drop-down list of the screens, mostly over code lists. Given the full code list
    ''' (MyList) and its active codes (MyActiveList), it offers the active codes only, plus the one
    ''' inactive code that the record being shown already holds, so an old value still shows and
    ''' can be kept but not chosen anew. ReadOnly keeps the choice from being changed while the
    ''' list still looks as usual; AllowNull lets the user clear the choice (Delete or Backspace);
    ''' Type limits the characters typed to find an item.
    ''' </summary>
    Public Class WICComboBox
        Inherits ComboBox

        Private _allowNull As Boolean
        Private _readOnly As Boolean
        Private _type As AcceptedType = AcceptedType.ALL
        Private _myList As IList
        Private _myActiveList As IList
        ''' <summary>The item chosen before the user started a change, put back while read-only.</summary>
        Private _indexBeforeUser As Integer = -1

        ''' <summary>
        ''' Whether the user may clear the choice with Delete or Backspace.
        ''' </summary>
        Public Property AllowNull() As Boolean
            Get
                Return _allowNull
            End Get
            Set(ByVal value As Boolean)
                _allowNull = value
            End Set
        End Property

        ''' <summary>
        ''' While True, the user's clicks, keys and wheel do not change the choice; code and data
        ''' bindings still can.
        ''' </summary>
        Public Property [ReadOnly]() As Boolean
            Get
                Return _readOnly
            End Get
            Set(ByVal value As Boolean)
                _readOnly = value
                If value AndAlso DroppedDown Then
                    DroppedDown = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' The characters the user may type to find an item.
        ''' </summary>
        Public Property Type() As AcceptedType
            Get
                Return _type
            End Get
            Set(ByVal value As AcceptedType)
                _type = value
            End Set
        End Property

        ''' <summary>
        ''' Every code, active or not; where a value shown comes from when it is no longer active.
        ''' Setting it (or MyActiveList) fills the list.
        ''' </summary>
        Public Property MyList() As IList
            Get
                Return _myList
            End Get
            Set(ByVal value As IList)
                _myList = value
                FillList(CurrentValue())
            End Set
        End Property

        ''' <summary>
        ''' The codes that may be chosen.
        ''' </summary>
        Public Property MyActiveList() As IList
            Get
                Return _myActiveList
            End Get
            Set(ByVal value As IList)
                _myActiveList = value
                FillList(CurrentValue())
            End Set
        End Property

        ''' <summary>
        ''' The value (ValueMember) of the chosen item. A value set that is not offered but is in
        ''' MyList (an inactive code) is added to the items so it shows; Nothing clears the choice.
        ''' </summary>
        Public Shadows Property SelectedValue() As Object
            Get
                Return MyBase.SelectedValue
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    SelectedIndex = -1
                    Return
                End If
                If _myList IsNot Nothing AndAlso Not IsOffered(value) Then
                    FillList(value)
                End If
                Dim index As Integer = IndexOfValue(value)
                If index >= 0 Then
                    SelectedIndex = index
                Else
                    MyBase.SelectedValue = value
                End If
            End Set
        End Property

        Private Function CurrentValue() As Object
            If SelectedIndex < 0 OrElse DataSource Is Nothing Then
                Return Nothing
            End If
            Return ValueOf(SelectedItem)
        End Function

        Private Function ValueOf(ByVal item As Object) As Object
            If item Is Nothing OrElse String.IsNullOrEmpty(ValueMember) Then
                Return item
            End If
            Return FilterItemOnProperty(item, ValueMember)
        End Function

        ''' <summary>
        ''' Codes are compared the way they are stored: text without regard to case or
        ''' surrounding blanks.
        ''' </summary>
        Private Shared Function SameValue(ByVal left As Object, ByVal right As Object) As Boolean
            If TypeOf left Is String AndAlso TypeOf right Is String Then
                Return String.Equals(CStr(left).Trim(), CStr(right).Trim(), StringComparison.OrdinalIgnoreCase)
            End If
            Return Object.Equals(left, right)
        End Function

        Private Function IsOffered(ByVal value As Object) As Boolean
            Return IndexOfValue(value) >= 0
        End Function

        Private Function IndexOfValue(ByVal value As Object) As Integer
            For index As Integer = 0 To Items.Count - 1
                If SameValue(ValueOf(Items(index)), value) Then
                    Return index
                End If
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Offers the active codes (all of MyList when there is no active list), and the inactive
        ''' code of MyList whose value is the one to keep; then chooses that value again.
        ''' </summary>
        Private Sub FillList(ByVal keep As Object)
            Dim offered As IList = If(_myActiveList, _myList)
            If offered Is Nothing Then
                Return
            End If
            Dim entries As New List(Of Object)(offered.Cast(Of Object)())
            If keep IsNot Nothing AndAlso _myList IsNot Nothing AndAlso Not entries.Any(Function(item) SameValue(ValueOf(item), keep)) Then
                Dim inactive As Object = _myList.Cast(Of Object)().FirstOrDefault(Function(item) SameValue(ValueOf(item), keep))
                If inactive IsNot Nothing Then
                    entries.Add(inactive)
                End If
            End If
            Dim valueMember As String = Me.ValueMember
            Dim displayMember As String = Me.DisplayMember
            DataSource = entries
            If Not String.IsNullOrEmpty(displayMember) Then
                Me.DisplayMember = displayMember
            End If
            If Not String.IsNullOrEmpty(valueMember) Then
                Me.ValueMember = valueMember
            End If
            Dim index As Integer = If(keep Is Nothing, -1, IndexOfValue(keep))
            SelectedIndex = index
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            _indexBeforeUser = SelectedIndex
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            _indexBeforeUser = SelectedIndex
            MyBase.OnDropDown(e)
            If _readOnly Then
                If IsHandleCreated Then
                    BeginInvoke(New MethodInvoker(Sub() DroppedDown = False))
                Else
                    DroppedDown = False
                End If
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            _indexBeforeUser = SelectedIndex
            If _readOnly AndAlso e.KeyCode <> Keys.Tab Then
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            If _allowNull AndAlso (e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back) Then
                SelectedIndex = -1
                OnSelectionChangeCommitted(EventArgs.Empty)
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If _readOnly Then
                e.Handled = True
                Return
            End If
            Dim admitted As Char? = AcceptedTypeRules.Admit(_type, e.KeyChar)
            If admitted.HasValue Then
                e.KeyChar = admitted.Value
            Else
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            If _readOnly Then
                Dim handled As HandledMouseEventArgs = TryCast(e, HandledMouseEventArgs)
                If handled IsNot Nothing Then
                    handled.Handled = True
                End If
                Return
            End If
            MyBase.OnMouseWheel(e)
        End Sub

        ''' <summary>
        ''' A choice the user made while the list is read-only is taken back.
        ''' </summary>
        Protected Overrides Sub OnSelectionChangeCommitted(ByVal e As EventArgs)
            If _readOnly Then
                If SelectedIndex <> _indexBeforeUser AndAlso _indexBeforeUser < Items.Count Then
                    SelectedIndex = _indexBeforeUser
                End If
                Return
            End If
            MyBase.OnSelectionChangeCommitted(e)
        End Sub

    End Class

End Namespace
