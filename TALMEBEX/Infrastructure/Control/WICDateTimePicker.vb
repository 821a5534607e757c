Imports System.ComponentModel
Imports System.Globalization

Namespace Infrastructure.Control

    ''' <summary>
    ''' A date entry field that may be empty. The user types the date in the field's format
    ''' (CustomFormat, "MM/dd/yyyy" by default; one- or two-digit month and day, a four-digit year,
    ''' separated by / - or . or typed as eight digits) or picks it from the calendar that drops
    ''' down from the button at its right (or with F4 / Alt+Down).
    ''' Each entry is reported once, when it is finished: ValidDateEntered as soon as a complete,
    ''' real date within MinDate..MaxDate has been typed or picked (or an empty entry is left when
    ''' CanBeNull), InvalidDateEntered for a complete entry that is no such date, or any entry left
    ''' that cannot be read, IncompleteDateEntered for a partly typed date left (or an empty one
    ''' when a date is needed). A finished entry is written to the data bindings before its event
    ''' is raised, so the handlers read the new value. An incomplete or invalid entry keeps the
    ''' last good date and shows in red until it is corrected.
    ''' Value is Date.MinValue and NullableValue Nothing while the field is empty; the other value
    ''' properties give the same date as a date only, as a date with offset, and as it will be
    ''' saved (DateType, UseUTC).
    ''' </summary>
    Public Class WICDateTimePicker
        Inherits TextBox

        ''' <summary>
        ''' The kind of value the field stands for where no typed property says it: a grid date
        ''' column (DataGridViewDatePickerColumn) hands its kind to the picker that edits a cell,
        ''' and a cell that is not bound to a typed property stores the date entered as that kind.
        ''' </summary>
        Public Enum BindTypes
            ''' <summary>The date as the number yyyyMMdd.</summary>
            Int = 0
            DateOnly = 1
            nullableDateonly = 2
            Offset = 3
            NullableDateTimeOffset = 4
        End Enum

        ''' <summary>
        ''' How the date is saved (DateAsSaved): with its time and offset, or as a calendar date.
        ''' </summary>
        Public Enum DateTypes
            DT = 0
            DateOnly = 1
            ''' <summary>The same as DateOnly, under the spelling that older forms were written with.</summary>
            DateOlny = DateOnly
        End Enum

        Friend Enum EntryState
            Blank
            Incomplete
            Invalid
            Valid
        End Enum

        Public Event ValidDateEntered As EventHandler
        Public Event InvalidDateEntered As EventHandler
        Public Event IncompleteDateEntered As EventHandler
        ''' <summary>
        ''' Raised when the date held changes, so that a binding of NullableDateOnly or
        ''' NullableOffset writes back only a date that changed, as a text box's Text binding does.
        ''' </summary>
        Public Event NullableDateOnlyChanged As EventHandler
        Public Event NullableOffsetChanged As EventHandler

        Private Const DefaultFormat As String = "MM/dd/yyyy"
        Private Shared ReadOnly Separators As Char() = {"/"c, "-"c, "."c, " "c}

        Private _value As Date?
        Private _offset As TimeSpan?
        Private _bindType As BindTypes = BindTypes.NullableDateTimeOffset
        Private _dateType As DateTypes = DateTypes.DT
        Private _canBeNull As Boolean = True
        Private _customFormat As String = DefaultFormat
        Private _usingShortDate As Boolean
        Private _useTime As Boolean
        Private _useUTC As Boolean
        Private _suppressValidation As Boolean
        Private _incompleteDate As Boolean
        Private _minDate As Date = DateTimePicker.MinimumDateTime
        Private _maxDate As Date = DateTimePicker.MaximumDateTime
        Private _calendarForeColor As Color = Color.Empty
        Private _calendarMonthBackground As Color = Color.Empty

        ''' <summary>True while the field writes its own text, which is no entry of the user's.</summary>
        Private _settingText As Boolean
        ''' <summary>True from the user's first change of the text until that entry is reported.</summary>
        Private _entryPending As Boolean
        Private _markedBad As Boolean
        Private _goodForeColor As Color

        Private WithEvents _dropButton As Button
        Private _dropDown As ToolStripDropDown
        Private WithEvents _calendar As MonthCalendar

        Public Sub New()
            MyBase.New()
            _dropButton = New Button
            _dropButton.Dock = DockStyle.Right
            _dropButton.Width = 17
            _dropButton.TabStop = False
            _dropButton.Cursor = Cursors.Default
            _dropButton.Margin = Padding.Empty
            Me.Controls.Add(_dropButton)
            Me.MaxLength = EntryFormat().Length
            AddHandler Me.DataBindings.CollectionChanged, AddressOf BindingsChanged
        End Sub

#Region " Value properties "

        ''' <summary>
        ''' The date shown; Date.MinValue while the field is empty. Setting Date.MinValue (or
        ''' Nothing) empties the field.
        ''' </summary>
        Public Property Value() As Date
            Get
                Return If(_value, Date.MinValue)
            End Get
            Set(ByVal value As Date)
                SetValueCore(AsDate(value), Nothing)
            End Set
        End Property

        ''' <summary>
        ''' The date shown, or Nothing while the field is empty.
        ''' </summary>
        Public Property NullableValue() As Date?
            Get
                Return _value
            End Get
            Set(ByVal value As Date?)
                SetValueCore(If(value.HasValue, AsDate(value.Value), Nothing), Nothing)
            End Set
        End Property

        ''' <summary>
        ''' The calendar date shown, without its time; Date.MinValue while the field is empty.
        ''' </summary>
        Public Property DateOnly() As Date
            Get
                Return If(_value, Date.MinValue).Date
            End Get
            Set(ByVal value As Date)
                SetValueCore(AsDate(value.Date), Nothing)
            End Set
        End Property

        Public Property NullableDateOnly() As Date?
            Get
                If _value.HasValue Then
                    Return _value.Value.Date
                End If
                Return Nothing
            End Get
            Set(ByVal value As Date?)
                SetValueCore(If(value.HasValue, AsDate(value.Value.Date), Nothing), Nothing)
            End Set
        End Property

        ''' <summary>
        ''' The date with its offset: the offset it came with, or the local one for a date typed
        ''' or picked here; in UTC when UseUTC. DateTimeOffset.MinValue while the field is empty.
        ''' A value set here shows as written (or, when UseUTC, in local time).
        ''' </summary>
        Public Property Offset() As DateTimeOffset
            Get
                If _value.HasValue Then
                    Return WithOffset(_value.Value)
                End If
                Return DateTimeOffset.MinValue
            End Get
            Set(ByVal value As DateTimeOffset)
                SetFromOffset(value)
            End Set
        End Property

        Public Property NullableOffset() As DateTimeOffset?
            Get
                If _value.HasValue Then
                    Return WithOffset(_value.Value)
                End If
                Return Nothing
            End Get
            Set(ByVal value As DateTimeOffset?)
                If value.HasValue Then
                    SetFromOffset(value.Value)
                Else
                    SetValueCore(Nothing, Nothing)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The value as it is saved: with DateType DT the date with its time and offset (UTC when
        ''' UseUTC), with DateOnly the calendar date at midnight with offset zero.
        ''' DateTimeOffset.MinValue while the field is empty.
        ''' </summary>
        Public Property DateAsSaved() As DateTimeOffset
            Get
                If _value.HasValue Then
                    Return AsSaved(_value.Value)
                End If
                Return DateTimeOffset.MinValue
            End Get
            Set(ByVal value As DateTimeOffset)
                SetFromSaved(value)
            End Set
        End Property

        Public Property NullableDateAsSaved() As DateTimeOffset?
            Get
                If _value.HasValue Then
                    Return AsSaved(_value.Value)
                End If
                Return Nothing
            End Get
            Set(ByVal value As DateTimeOffset?)
                If value.HasValue Then
                    SetFromSaved(value.Value)
                Else
                    SetValueCore(Nothing, Nothing)
                End If
            End Set
        End Property

#End Region

#Region " Settings "

        Public Property BindType() As BindTypes
            Get
                Return _bindType
            End Get
            Set(ByVal value As BindTypes)
                _bindType = value
            End Set
        End Property

        Public Property DateType() As DateTypes
            Get
                Return _dateType
            End Get
            Set(ByVal value As DateTypes)
                _dateType = value
            End Set
        End Property

        ''' <summary>
        ''' Whether the field may be left empty. When False, leaving it empty reports an
        ''' incomplete date.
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
        ''' The date format shown and typed (month, day and year parts only); "MM/dd/yyyy" when
        ''' blank. Its separators are kept as written, whatever the culture.
        ''' </summary>
        Public Property CustomFormat() As String
            Get
                Return _customFormat
            End Get
            Set(ByVal value As String)
                _customFormat = If(String.IsNullOrWhiteSpace(value), DefaultFormat, value)
                FormatChanged()
            End Set
        End Property

        ''' <summary>
        ''' When True the field shows and takes the culture's short date format instead of
        ''' CustomFormat.
        ''' </summary>
        Public Property UsingShortDate() As Boolean
            Get
                Return _usingShortDate
            End Get
            Set(ByVal value As Boolean)
                _usingShortDate = value
                FormatChanged()
            End Set
        End Property

        ''' <summary>
        ''' When False the field holds calendar dates (the time of a value set is dropped); when
        ''' True it keeps the time of day, and a date typed or picked keeps the time it had.
        ''' </summary>
        Public Property UseTime() As Boolean
            Get
                Return _useTime
            End Get
            Set(ByVal value As Boolean)
                _useTime = value
                If Not value AndAlso _value.HasValue Then
                    _value = _value.Value.Date
                End If
            End Set
        End Property

        ''' <summary>
        ''' When True the offset values are given in UTC, and an offset value set is shown in local
        ''' time.
        ''' </summary>
        Public Property UseUTC() As Boolean
            Get
                Return _useUTC
            End Get
            Set(ByVal value As Boolean)
                _useUTC = value
            End Set
        End Property

        ''' <summary>
        ''' When True the field does not check the user's entries: a readable date is taken
        ''' silently, anything else is put back to the date held, and no entry event is raised.
        ''' </summary>
        Public Property SuppressValidation() As Boolean
            Get
                Return _suppressValidation
            End Get
            Set(ByVal value As Boolean)
                _suppressValidation = value
            End Set
        End Property

        ''' <summary>
        ''' True while the field holds a partly typed date that was left so (the last entry
        ''' reported was incomplete).
        ''' </summary>
        Public Property IncompleteDate() As Boolean
            Get
                Return _incompleteDate
            End Get
            Set(ByVal value As Boolean)
                _incompleteDate = value
            End Set
        End Property

        ''' <summary>
        ''' The earliest date the field takes; an earlier entry is invalid.
        ''' </summary>
        Public Property MinDate() As Date
            Get
                Return _minDate
            End Get
            Set(ByVal value As Date)
                _minDate = value
            End Set
        End Property

        ''' <summary>
        ''' The latest date the field takes; a later entry is invalid.
        ''' </summary>
        Public Property MaxDate() As Date
            Get
                Return _maxDate
            End Get
            Set(ByVal value As Date)
                _maxDate = value
            End Set
        End Property

        ''' <summary>The text colour of the drop-down calendar (Color.Empty for the default).</summary>
        Public Property CalendarForeColor() As Color
            Get
                Return _calendarForeColor
            End Get
            Set(ByVal value As Color)
                _calendarForeColor = value
            End Set
        End Property

        ''' <summary>The background of the drop-down calendar's month (Color.Empty for the default).</summary>
        Public Property CalendarMonthBackground() As Color
            Get
                Return _calendarMonthBackground
            End Get
            Set(ByVal value As Color)
                _calendarMonthBackground = value
            End Set
        End Property

#End Region

#Region " Entry "

        ''' <summary>
        ''' Reads an entry against a date format (the order of its M, d and y parts) and a range.
        ''' Blank: nothing typed. Incomplete: fewer parts or digits than a date needs (a one- or
        ''' two-digit month and day and a four-digit year, with separators, or eight digits
        ''' without). Invalid: a character that is no digit or separator, a part too long, or a
        ''' complete entry that is no calendar date or lies outside minDate..maxDate.
        ''' </summary>
        Friend Shared Function CheckEntry(ByVal entry As String, ByVal format As String, ByVal minDate As Date, ByVal maxDate As Date, ByRef entered As Date) As EntryState
            Dim text As String = If(entry, String.Empty).Trim()
            If text.Length = 0 Then
                Return EntryState.Blank
            End If
            For Each c As Char In text
                If Not Char.IsDigit(c) AndAlso Array.IndexOf(Separators, c) < 0 Then
                    Return EntryState.Invalid
                End If
            Next

            Dim order As Char() = PartOrder(format)
            Dim pieces As String() = text.Split(Separators)
            If pieces.Length = 1 Then
                If text.Length < 8 Then
                    Return EntryState.Incomplete
                End If
                If text.Length > 8 Then
                    Return EntryState.Invalid
                End If
                Dim split As New List(Of String)
                Dim position As Integer = 0
                For Each part As Char In order
                    Dim width As Integer = If(part = "y"c, 4, 2)
                    split.Add(text.Substring(position, width))
                    position += width
                Next
                pieces = split.ToArray()
            ElseIf pieces.Length > 3 Then
                Return EntryState.Invalid
            End If

            Dim incomplete As Boolean = pieces.Length < 3
            Dim month, day, year As Integer
            For index As Integer = 0 To pieces.Length - 1
                Dim piece As String = pieces(index)
                Dim longest As Integer = If(order(index) = "y"c, 4, 2)
                If piece.Length > longest Then
                    Return EntryState.Invalid
                End If
                If piece.Length = 0 OrElse (order(index) = "y"c AndAlso piece.Length < 4) Then
                    incomplete = True
                    Continue For
                End If
                Select Case order(index)
                    Case "M"c
                        month = Integer.Parse(piece, CultureInfo.InvariantCulture)
                    Case "d"c
                        day = Integer.Parse(piece, CultureInfo.InvariantCulture)
                    Case Else
                        year = Integer.Parse(piece, CultureInfo.InvariantCulture)
                End Select
            Next
            If incomplete Then
                Return EntryState.Incomplete
            End If

            If year < 1 OrElse month < 1 OrElse month > 12 OrElse day < 1 OrElse day > Date.DaysInMonth(year, month) Then
                Return EntryState.Invalid
            End If
            Dim result As New Date(year, month, day)
            If result < minDate.Date OrElse result > maxDate.Date Then
                Return EntryState.Invalid
            End If
            entered = result
            Return EntryState.Valid
        End Function

        ''' <summary>
        ''' The order of the month, day and year parts in a format, by where each first appears;
        ''' month, day, year when the format lacks one of them.
        ''' </summary>
        Private Shared Function PartOrder(ByVal format As String) As Char()
            Dim parts As Char() = {"M"c, "d"c, "y"c}
            Dim positions As Integer() = parts.Select(Function(p) If(format, String.Empty).IndexOf(p)).ToArray()
            If positions.Any(Function(p) p < 0) Then
                Return parts
            End If
            Return parts.OrderBy(Function(p) positions(Array.IndexOf(parts, p))).ToArray()
        End Function

        ''' <summary>
        ''' The format the field shows and reads, and the culture it writes it with.
        ''' </summary>
        Friend Function EntryFormat() As String
            If _usingShortDate Then
                Dim pattern As String = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                ' Two-digit month and day and a four-digit year, so every date has the same width.
                pattern = System.Text.RegularExpressions.Regex.Replace(pattern, "M+", "MM")
                pattern = System.Text.RegularExpressions.Regex.Replace(pattern, "d+", "dd")
                pattern = System.Text.RegularExpressions.Regex.Replace(pattern, "y+", "yyyy")
                Return pattern
            End If
            Return _customFormat
        End Function

        Private Function EntryCulture() As CultureInfo
            Return If(_usingShortDate, CultureInfo.CurrentCulture, CultureInfo.InvariantCulture)
        End Function

        Friend Function DisplayText(ByVal value As Date?) As String
            If Not value.HasValue Then
                Return String.Empty
            End If
            Return value.Value.ToString(EntryFormat(), EntryCulture())
        End Function

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso Array.IndexOf(Separators, e.KeyChar) < 0 Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.F4 OrElse (e.KeyCode = Keys.Down AndAlso e.Alt) Then
                ShowCalendar()
                e.Handled = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>
        ''' Enter finishes the entry before the form's accept button takes the key, so the button
        ''' sees the date typed.
        ''' </summary>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.Enter AndAlso _entryPending AndAlso Not _suppressValidation Then
                Dim state As EntryState = ApplyEntry()
                WriteBindings()
                Report(state)
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If _settingText Then
                Return
            End If
            _entryPending = True
            Unmark()
            If _suppressValidation Then
                Return
            End If
            ' A complete entry is reported as it is typed; anything shorter waits for the user to
            ' leave the field.
            Dim entered As Date
            Dim state As EntryState = CheckEntry(Text, EntryFormat(), _minDate, _maxDate, entered)
            If state = EntryState.Valid Then
                TakeDate(entered)
                _entryPending = False
                WriteBindings()
                Report(state)
            ElseIf state = EntryState.Invalid AndAlso Text.Trim().Length >= EntryFormat().Length Then
                _entryPending = False
                Report(state)
            End If
        End Sub

        ''' <summary>
        ''' Leaving the field finishes the entry: the date is taken before the bindings write it
        ''' (they write on the Validating event raised by the base), and the entry is reported
        ''' after.
        ''' </summary>
        Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
            Dim report As Boolean = _entryPending AndAlso Not _suppressValidation
            Dim state As EntryState
            If _entryPending Then
                state = ApplyEntry()
            End If
            MyBase.OnValidating(e)
            If report Then
                Me.Report(state)
            End If
            ' A date typed as 2/3/2024 is shown as 02/03/2024 once the user leaves it.
            Dim entered As Date
            If Not _entryPending AndAlso _value.HasValue AndAlso CheckEntry(Text, EntryFormat(), _minDate, _maxDate, entered) = EntryState.Valid _
                    AndAlso entered = _value.Value.Date Then
                ShowText(DisplayText(_value))
            End If
        End Sub

        ''' <summary>
        ''' Takes the text typed as the field's value where it is a date or empty, and puts a
        ''' readable date in the field's format. With SuppressValidation, any other entry is put
        ''' back to the date held.
        ''' </summary>
        Private Function ApplyEntry() As EntryState
            _entryPending = False
            Dim entered As Date
            Dim state As EntryState = CheckEntry(Text, EntryFormat(), _minDate, _maxDate, entered)
            Select Case state
                Case EntryState.Valid
                    TakeDate(entered)
                    ShowText(DisplayText(_value))
                Case EntryState.Blank
                    HoldValue(Nothing, Nothing)
                Case Else
                    If _suppressValidation Then
                        ShowText(DisplayText(_value))
                    End If
            End Select
            Return state
        End Function

        ''' <summary>
        ''' Raises the event for a finished entry and marks an entry that is not a good date.
        ''' </summary>
        Private Sub Report(ByVal state As EntryState)
            If state = EntryState.Blank Then
                state = If(_canBeNull, EntryState.Valid, EntryState.Incomplete)
            End If
            _incompleteDate = (state = EntryState.Incomplete)
            Select Case state
                Case EntryState.Valid
                    Unmark()
                    RaiseEvent ValidDateEntered(Me, EventArgs.Empty)
                Case EntryState.Invalid
                    Mark()
                    RaiseEvent InvalidDateEntered(Me, EventArgs.Empty)
                Case EntryState.Incomplete
                    Mark()
                    RaiseEvent IncompleteDateEntered(Me, EventArgs.Empty)
            End Select
        End Sub

        ''' <summary>
        ''' A date the user entered: with UseTime it keeps the time of day the field held (or the
        ''' current time when it was empty), and its offset becomes the local one.
        ''' </summary>
        Private Sub TakeDate(ByVal entered As Date)
            If _useTime Then
                entered = entered.Add(If(_value, Date.Now).TimeOfDay)
            End If
            HoldValue(entered, Nothing)
        End Sub

        ''' <summary>
        ''' Holds the date and offset, and tells of the change when they differ from those held.
        ''' </summary>
        Private Sub HoldValue(ByVal value As Date?, ByVal offset As TimeSpan?)
            Dim changed As Boolean = Not Nullable.Equals(value, _value) OrElse Not Nullable.Equals(offset, _offset)
            _value = value
            _offset = offset
            If changed Then
                RaiseEvent NullableDateOnlyChanged(Me, EventArgs.Empty)
                RaiseEvent NullableOffsetChanged(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' Writes a finished entry through every binding, also one whose update mode is Never: such
        ''' a binding leaves the writing to the field (a value set in code is not written back).
        ''' </summary>
        Private Sub WriteBindings()
            For Each item As Binding In Me.DataBindings
                item.WriteValue()
            Next
        End Sub

        Private Sub Mark()
            If Not _markedBad Then
                _goodForeColor = ForeColor
                _markedBad = True
                ForeColor = Color.Red
            End If
        End Sub

        Private Sub Unmark()
            If _markedBad Then
                _markedBad = False
                ForeColor = _goodForeColor
            End If
        End Sub

#End Region

#Region " Setting the value "

        Private Shared Function AsDate(ByVal value As Date) As Date?
            ' Any moment of the first day of year 1 (Date.MinValue, Nothing) means no date.
            If value.Date = Date.MinValue.Date Then
                Return Nothing
            End If
            Return DateTime.SpecifyKind(value, DateTimeKind.Unspecified)
        End Function

        Private Sub SetFromOffset(ByVal value As DateTimeOffset)
            If value.DateTime.Date = Date.MinValue.Date Then
                SetValueCore(Nothing, Nothing)
            ElseIf _useUTC Then
                SetValueCore(AsDate(value.ToLocalTime().DateTime), Nothing)
            Else
                SetValueCore(AsDate(value.DateTime), value.Offset)
            End If
        End Sub

        Private Sub SetFromSaved(ByVal value As DateTimeOffset)
            If _dateType = DateTypes.DateOnly AndAlso value.DateTime.Date <> Date.MinValue.Date Then
                SetValueCore(AsDate(value.DateTime.Date), Nothing)
            Else
                SetFromOffset(value)
            End If
        End Sub

        Private Sub SetValueCore(ByVal value As Date?, ByVal offset As TimeSpan?)
            If value.HasValue AndAlso Not _useTime Then
                value = value.Value.Date
            End If
            Dim text As String = DisplayText(value)
            If Nullable.Equals(value, _value) AndAlso Nullable.Equals(offset, _offset) AndAlso text = Me.Text AndAlso Not _entryPending Then
                Return
            End If
            HoldValue(value, offset)
            _entryPending = False
            _incompleteDate = False
            Unmark()
            ShowText(text)
        End Sub

        ''' <summary>
        ''' Shows a text as the field's own, not as an entry of the user's: a date in it becomes
        ''' the value, any other text is shown as it is.
        ''' </summary>
        Friend Sub ShowEntry(ByVal text As String)
            Dim entered As Date
            Select Case CheckEntry(text, EntryFormat(), _minDate, _maxDate, entered)
                Case EntryState.Valid
                    SetValueCore(entered, Nothing)
                Case EntryState.Blank
                    SetValueCore(Nothing, Nothing)
                Case Else
                    ShowText(text)
            End Select
        End Sub

        ''' <summary>True while the field writes its own text.</summary>
        Friend ReadOnly Property ShowingEntry() As Boolean
            Get
                Return _settingText
            End Get
        End Property

        Private Sub ShowText(ByVal text As String)
            If text = Me.Text Then
                Return
            End If
            _settingText = True
            Try
                Me.Text = text
                If Focused Then
                    SelectionStart = Me.Text.Length
                End If
            Finally
                _settingText = False
            End Try
        End Sub

        Private Sub FormatChanged()
            Me.MaxLength = EntryFormat().Length
            If Not _entryPending Then
                ShowText(DisplayText(_value))
            End If
        End Sub

        Private Function WithOffset(ByVal value As Date) As DateTimeOffset
            Dim result As New DateTimeOffset(value, If(_offset, TimeZoneInfo.Local.GetUtcOffset(value)))
            If _useUTC Then
                Return result.ToUniversalTime()
            End If
            Return result
        End Function

        Private Function AsSaved(ByVal value As Date) As DateTimeOffset
            If _dateType = DateTypes.DateOnly Then
                Return New DateTimeOffset(value.Date, TimeSpan.Zero)
            End If
            Return WithOffset(value)
        End Function

        ''' <summary>
        ''' A date as a value of the kind a BindType names: the number yyyyMMdd, a date or a date
        ''' with the local offset, nullable or not. No date gives Nothing, or 0 / the minimum value
        ''' for the kinds that cannot be Nothing.
        ''' </summary>
        Friend Shared Function ValueOfKind(ByVal value As Date?, ByVal kind As BindTypes) As Object
            Select Case kind
                Case BindTypes.Int
                    If value.HasValue Then
                        Return Integer.Parse(value.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
                    End If
                    Return 0
                Case BindTypes.DateOnly
                    Return If(value, Date.MinValue).Date
                Case BindTypes.nullableDateonly
                    If value.HasValue Then
                        Return CType(value.Value.Date, Date?)
                    End If
                    Return Nothing
                Case BindTypes.Offset
                    If value.HasValue Then
                        Return New DateTimeOffset(value.Value, TimeZoneInfo.Local.GetUtcOffset(value.Value))
                    End If
                    Return DateTimeOffset.MinValue
                Case Else
                    If value.HasValue Then
                        Return CType(New DateTimeOffset(value.Value, TimeZoneInfo.Local.GetUtcOffset(value.Value)), DateTimeOffset?)
                    End If
                    Return Nothing
            End Select
        End Function

#End Region

#Region " Bindings "

        ''' <summary>
        ''' Any binding added to the field gives an empty date back to a nullable property as
        ''' Nothing (some runtimes hand such a property DBNull, which it cannot take).
        ''' </summary>
        Private Sub BindingsChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
            Dim added As Binding = TryCast(e.Element, Binding)
            If e.Action = CollectionChangeAction.Add AndAlso added IsNot Nothing AndAlso Not TypeOf added Is WicBinding Then
                AddHandler added.Parse, AddressOf ParseEmptyAsNothing
            End If
        End Sub

        Private Shared Sub ParseEmptyAsNothing(ByVal sender As Object, ByVal e As ConvertEventArgs)
            If (e.Value Is Nothing OrElse TypeOf e.Value Is DBNull) AndAlso e.DesiredType IsNot Nothing _
                    AndAlso (Not e.DesiredType.IsValueType OrElse Nullable.GetUnderlyingType(e.DesiredType) IsNot Nothing) Then
                e.Value = Nothing
            End If
        End Sub

#End Region

#Region " Calendar "

        Protected Overrides Sub OnReadOnlyChanged(ByVal e As EventArgs)
            MyBase.OnReadOnlyChanged(e)
            _dropButton.Enabled = Not Me.ReadOnly
        End Sub

        ''' <summary>
        ''' The button shows a small arrow pointing down.
        ''' </summary>
        Private Sub DropButtonPaint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles _dropButton.Paint
            Dim middle As Integer = _dropButton.ClientSize.Width \ 2
            Dim top As Integer = _dropButton.ClientSize.Height \ 2 - 2
            Dim arrow As Point() = {New Point(middle - 4, top), New Point(middle + 4, top), New Point(middle, top + 4)}
            Dim color As Color = If(_dropButton.Enabled, SystemColors.ControlText, SystemColors.GrayText)
            Using brush As New SolidBrush(color)
                e.Graphics.FillPolygon(brush, arrow)
            End Using
        End Sub

        Private Sub DropButtonClick(ByVal sender As Object, ByVal e As EventArgs) Handles _dropButton.Click
            ShowCalendar()
        End Sub

        ''' <summary>
        ''' Drops the calendar below the field, on the date held (or today), limited to
        ''' MinDate..MaxDate. Nothing drops while the field is read-only.
        ''' </summary>
        Private Sub ShowCalendar()
            If Me.ReadOnly OrElse Not Enabled Then
                Return
            End If
            If _dropDown Is Nothing Then
                _calendar = New MonthCalendar
                _calendar.MaxSelectionCount = 1
                Dim host As New ToolStripControlHost(_calendar)
                host.Margin = Padding.Empty
                host.Padding = Padding.Empty
                _dropDown = New ToolStripDropDown
                _dropDown.Padding = Padding.Empty
                _dropDown.Items.Add(host)
            End If
            ' Widest range first, so neither limit is ever set past the other.
            _calendar.MinDate = DateTimePicker.MinimumDateTime
            _calendar.MaxDate = DateTimePicker.MaximumDateTime
            _calendar.MinDate = If(_minDate < DateTimePicker.MinimumDateTime, DateTimePicker.MinimumDateTime, _minDate.Date)
            _calendar.MaxDate = If(_maxDate > DateTimePicker.MaximumDateTime, DateTimePicker.MaximumDateTime, _maxDate.Date)
            If _calendarForeColor <> Color.Empty Then
                _calendar.ForeColor = _calendarForeColor
            End If
            If _calendarMonthBackground <> Color.Empty Then
                _calendar.BackColor = _calendarMonthBackground
            End If
            Dim shown As Date = If(_value, Date.Today).Date
            If shown >= _calendar.MinDate AndAlso shown <= _calendar.MaxDate Then
                _calendar.SetDate(shown)
            End If
            _dropDown.Show(Me, New Point(0, Height))
            _calendar.Focus()
        End Sub

        ''' <summary>
        ''' A date picked in the calendar is an entry finished: it is taken, written to the
        ''' bindings and reported valid.
        ''' </summary>
        Private Sub CalendarDateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles _calendar.DateSelected
            _dropDown.Close()
            TakeDate(e.Start.Date)
            _entryPending = False
            ShowText(DisplayText(_value))
            WriteBindings()
            Report(EntryState.Valid)
            Focus()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _dropDown IsNot Nothing Then
                _dropDown.Dispose()
                _dropDown = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

#End Region

    End Class

End Namespace
