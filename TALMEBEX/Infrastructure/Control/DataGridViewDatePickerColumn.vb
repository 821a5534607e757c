Imports System.ComponentModel
Imports System.Globalization

Namespace Infrastructure.Control

    ''' <summary>
    ''' A grid column of dates: its cells show their date in CustomFormat and are edited with a
    ''' WICDateTimePicker. A cell takes dates, dates with offset, their nullable forms and dates
    ''' held as the number yyyyMMdd; what it stores follows the type of the property it is bound
    ''' to, or BindType when it is not bound.
    ''' </summary>
    Public Class DataGridViewDatePickerColumn
        Inherits DataGridViewColumn

        Private _bindType As WICDateTimePicker.BindTypes = WICDateTimePicker.BindTypes.NullableDateTimeOffset
        Private _customFormat As String = "MM/dd/yyyy"
        Private _dateType As WICDateTimePicker.DateTypes = WICDateTimePicker.DateTypes.DT
        Private _useUTC As Boolean

        Public Sub New()
            MyBase.New(New DataGridViewDatePickerCell)
        End Sub

        ''' <summary>
        ''' What an unbound cell stores once edited.
        ''' </summary>
        Public Property BindType() As WICDateTimePicker.BindTypes
            Get
                Return _bindType
            End Get
            Set(ByVal value As WICDateTimePicker.BindTypes)
                _bindType = value
            End Set
        End Property

        ''' <summary>
        ''' The format the cells show and take; "MM/dd/yyyy" when blank.
        ''' </summary>
        Public Property CustomFormat() As String
            Get
                Return _customFormat
            End Get
            Set(ByVal value As String)
                _customFormat = If(String.IsNullOrWhiteSpace(value), "MM/dd/yyyy", value)
                If DataGridView IsNot Nothing Then
                    DataGridView.InvalidateColumn(Index)
                End If
            End Set
        End Property

        ''' <summary>
        ''' DT: an edited date keeps the time of day (and offset) the cell held; DateOnly: it is
        ''' stored at midnight.
        ''' </summary>
        Public Property DateType() As WICDateTimePicker.DateTypes
            Get
                Return _dateType
            End Get
            Set(ByVal value As WICDateTimePicker.DateTypes)
                _dateType = value
            End Set
        End Property

        ''' <summary>
        ''' When True, cells holding dates with offset show them in local time and store edited
        ''' dates in UTC.
        ''' </summary>
        Public Property UseUTC() As Boolean
            Get
                Return _useUTC
            End Get
            Set(ByVal value As Boolean)
                _useUTC = value
                If DataGridView IsNot Nothing Then
                    DataGridView.InvalidateColumn(Index)
                End If
            End Set
        End Property

        Public Overrides Property CellTemplate() As DataGridViewCell
            Get
                Return MyBase.CellTemplate
            End Get
            Set(ByVal value As DataGridViewCell)
                If value IsNot Nothing AndAlso Not TypeOf value Is DataGridViewDatePickerCell Then
                    Throw New InvalidCastException("The cells of a date picker column must be DataGridViewDatePickerCell.")
                End If
                MyBase.CellTemplate = value
            End Set
        End Property

        Public Overrides Function Clone() As Object
            Dim copy As DataGridViewDatePickerColumn = CType(MyBase.Clone(), DataGridViewDatePickerColumn)
            copy._bindType = _bindType
            copy._customFormat = _customFormat
            copy._dateType = _dateType
            copy._useUTC = _useUTC
            Return copy
        End Function

    End Class

    ''' <summary>
    ''' A cell of a DataGridViewDatePickerColumn.
    ''' </summary>
    Public Class DataGridViewDatePickerCell
        Inherits DataGridViewTextBoxCell

        Public Overrides ReadOnly Property EditType() As Type
            Get
                Return GetType(DataGridViewDatePickerEditingControl)
            End Get
        End Property

        ''' <summary>
        ''' The type of the bound property; for an unbound cell the type its column's BindType names.
        ''' </summary>
        Public Overrides ReadOnly Property ValueType() As Type
            Get
                Dim bound As Type = BoundType()
                If bound IsNot Nothing Then
                    Return bound
                End If
                Select Case Kind()
                    Case WICDateTimePicker.BindTypes.Int
                        Return GetType(Integer)
                    Case WICDateTimePicker.BindTypes.DateOnly
                        Return GetType(Date)
                    Case WICDateTimePicker.BindTypes.nullableDateonly
                        Return GetType(Date?)
                    Case WICDateTimePicker.BindTypes.Offset
                        Return GetType(DateTimeOffset)
                    Case Else
                        Return GetType(DateTimeOffset?)
                End Select
            End Get
        End Property

        Public Overrides ReadOnly Property DefaultNewRowValue() As Object
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The type of the property the cell shows: the value type the grid gave the cell, or
        ''' else the type of the column's DataPropertyName on the row's bound item; Nothing for
        ''' an unbound cell.
        ''' </summary>
        Private Function BoundType() As Type
            Dim given As Type = MyBase.ValueType
            If given IsNot Nothing AndAlso given IsNot GetType(Object) Then
                Return given
            End If
            If DataGridView Is Nothing OrElse OwningColumn Is Nothing OrElse String.IsNullOrEmpty(OwningColumn.DataPropertyName) _
                    OrElse RowIndex < 0 OrElse RowIndex >= DataGridView.Rows.Count Then
                Return Nothing
            End If
            Dim item As Object = DataGridView.Rows(RowIndex).DataBoundItem
            If item Is Nothing Then
                Return Nothing
            End If
            Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(OwningColumn.DataPropertyName, True)
            Return If(prop Is Nothing, Nothing, prop.PropertyType)
        End Function

        Private Function IsBound() As Boolean
            Return BoundType() IsNot Nothing
        End Function

        ''' <summary>
        ''' The kind of value an unbound cell stores: that of the picker editing it, which took it
        ''' from the column, or else the column's.
        ''' </summary>
        Private Function Kind() As WICDateTimePicker.BindTypes
            Dim editing As DataGridViewDatePickerEditingControl = Nothing
            If DataGridView IsNot Nothing Then
                editing = TryCast(DataGridView.EditingControl, DataGridViewDatePickerEditingControl)
            End If
            If editing IsNot Nothing AndAlso editing.EditingControlRowIndex = RowIndex AndAlso DataGridView.CurrentCell Is Me Then
                Return editing.BindType
            End If
            Return Column().BindType
        End Function

        Private Function Column() As DataGridViewDatePickerColumn
            Dim owner As DataGridViewDatePickerColumn = TryCast(OwningColumn, DataGridViewDatePickerColumn)
            Return If(owner, New DataGridViewDatePickerColumn)
        End Function

        Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, ByVal valueTypeConverter As TypeConverter, ByVal formattedValueTypeConverter As TypeConverter, ByVal context As DataGridViewDataErrorContexts) As Object
            Dim shown As Date? = ToDate(value)
            If Not shown.HasValue Then
                Return String.Empty
            End If
            Return shown.Value.ToString(Column().CustomFormat, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' Reads the text typed into a value of the cell's type; an empty text is no date. Text
        ''' that is no complete date in the column's format throws a FormatException, which the
        ''' grid reports as a data error.
        ''' </summary>
        Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
            Dim text As String = If(formattedValue Is Nothing, String.Empty, formattedValue.ToString())
            Dim entered As Date
            Select Case WICDateTimePicker.CheckEntry(text, Column().CustomFormat, DateTimePicker.MinimumDateTime, DateTimePicker.MaximumDateTime, entered)
                Case WICDateTimePicker.EntryState.Blank
                    Return EmptyValue()
                Case WICDateTimePicker.EntryState.Valid
                    If Not IsBound() Then
                        Return WICDateTimePicker.ValueOfKind(entered, Kind())
                    End If
                    Return FromDate(entered)
                Case Else
                    Throw New FormatException("'" & text & "' is not a date in the form " & Column().CustomFormat & ".")
            End Select
        End Function

        ''' <summary>
        ''' Prepares the picker that edits the cell with the column's settings and the cell's
        ''' date. The text box cell's own preparation is not used: some runtimes put their text
        ''' box in place of the picker there.
        ''' </summary>
        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            If DataGridView Is Nothing OrElse DataGridView.EditingControl Is Nothing Then
                Throw New InvalidOperationException("The cell has no editing control to prepare.")
            End If
            Dim picker As DataGridViewDatePickerEditingControl = TryCast(DataGridView.EditingControl, DataGridViewDatePickerEditingControl)
            If picker Is Nothing Then
                Return
            End If
            picker.EditingControlDataGridView = DataGridView
            picker.EditingControlRowIndex = rowIndex
            picker.ApplyCellStyleToEditingControl(dataGridViewCellStyle)
            Dim owner As DataGridViewDatePickerColumn = Column()
            picker.CustomFormat = owner.CustomFormat
            picker.BindType = owner.BindType
            picker.DateType = owner.DateType
            picker.UseUTC = owner.UseUTC
            picker.NullableValue = ToDate(GetValue(rowIndex))
        End Sub

        Private Function EmptyValue() As Object
            If Not IsBound() Then
                Return WICDateTimePicker.ValueOfKind(Nothing, Kind())
            End If
            Dim target As Type = ValueType
            If target.IsValueType AndAlso Nullable.GetUnderlyingType(target) Is Nothing Then
                Return Activator.CreateInstance(target)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' The date a cell value stands for, as it is shown: Nothing for no value, a minimum
        ''' value or 0.
        ''' </summary>
        Friend Function ToDate(ByVal value As Object) As Date?
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                Return Nothing
            End If
            Dim result As Date
            If TypeOf value Is DateTimeOffset Then
                Dim offsetValue As DateTimeOffset = CType(value, DateTimeOffset)
                result = If(Column().UseUTC, offsetValue.ToLocalTime().DateTime, offsetValue.DateTime)
            ElseIf TypeOf value Is Date Then
                result = CDate(value)
            ElseIf TypeOf value Is Integer OrElse TypeOf value Is Long Then
                If Not Date.TryParseExact(CLng(value).ToString(CultureInfo.InvariantCulture), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then
                    Return Nothing
                End If
            ElseIf Not Date.TryParse(value.ToString(), CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then
                Return Nothing
            End If
            If result.Date = Date.MinValue.Date Then
                Return Nothing
            End If
            Return result
        End Function

        ''' <summary>
        ''' A date entered, as a value of the cell's type. With DateType DT it keeps the time of
        ''' day and the offset of the value the cell held.
        ''' </summary>
        Private Function FromDate(ByVal entered As Date) As Object
            Dim target As Type = If(Nullable.GetUnderlyingType(ValueType), ValueType)
            Dim held As Object = If(RowIndex >= 0, GetValue(RowIndex), Nothing)
            Dim keepTime As Boolean = Column().DateType = WICDateTimePicker.DateTypes.DT
            If target Is GetType(DateTimeOffset) Then
                If keepTime AndAlso TypeOf held Is DateTimeOffset Then
                    Dim before As DateTimeOffset = CType(held, DateTimeOffset)
                    Return New DateTimeOffset(entered.Add(before.TimeOfDay), before.Offset)
                End If
                Dim local As New DateTimeOffset(entered, TimeZoneInfo.Local.GetUtcOffset(entered))
                Return If(Column().UseUTC, local.ToUniversalTime(), local)
            End If
            If target Is GetType(Date) Then
                If keepTime AndAlso TypeOf held Is Date Then
                    Return entered.Add(CDate(held).TimeOfDay)
                End If
                Return entered
            End If
            If target Is GetType(Integer) Then
                Return Integer.Parse(entered.ToString("yyyyMMdd", CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
            End If
            If target Is GetType(Long) Then
                Return Long.Parse(entered.ToString("yyyyMMdd", CultureInfo.InvariantCulture), CultureInfo.InvariantCulture)
            End If
            If target Is GetType(String) Then
                Return entered.ToString(Column().CustomFormat, CultureInfo.InvariantCulture)
            End If
            Return entered
        End Function

    End Class

    ''' <summary>
    ''' The date picker that edits a DataGridViewDatePickerCell.
    ''' </summary>
    Public Class DataGridViewDatePickerEditingControl
        Inherits WICDateTimePicker
        Implements IDataGridViewEditingControl

        Private _grid As DataGridView
        Private _rowIndex As Integer
        Private _valueChanged As Boolean

        Public Property EditingControlDataGridView() As DataGridView Implements IDataGridViewEditingControl.EditingControlDataGridView
            Get
                Return _grid
            End Get
            Set(ByVal value As DataGridView)
                _grid = value
            End Set
        End Property

        Public Property EditingControlFormattedValue() As Object Implements IDataGridViewEditingControl.EditingControlFormattedValue
            Get
                Return Text
            End Get
            Set(ByVal value As Object)
                ShowEntry(If(value Is Nothing, String.Empty, value.ToString()))
            End Set
        End Property

        Public Property EditingControlRowIndex() As Integer Implements IDataGridViewEditingControl.EditingControlRowIndex
            Get
                Return _rowIndex
            End Get
            Set(ByVal value As Integer)
                _rowIndex = value
            End Set
        End Property

        Public Property EditingControlValueChanged() As Boolean Implements IDataGridViewEditingControl.EditingControlValueChanged
            Get
                Return _valueChanged
            End Get
            Set(ByVal value As Boolean)
                _valueChanged = value
            End Set
        End Property

        Public ReadOnly Property EditingPanelCursor() As Cursor Implements IDataGridViewEditingControl.EditingPanelCursor
            Get
                Return Cursors.IBeam
            End Get
        End Property

        Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
            Get
                Return False
            End Get
        End Property

        Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
            Font = dataGridViewCellStyle.Font
            ForeColor = dataGridViewCellStyle.ForeColor
            If dataGridViewCellStyle.BackColor.A = 255 Then
                BackColor = dataGridViewCellStyle.BackColor
            End If
        End Sub

        ''' <summary>
        ''' The picker keeps the keys that move within its text and the calendar key; the grid
        ''' takes the others.
        ''' </summary>
        Public Function EditingControlWantsInputKey(ByVal keyData As Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements IDataGridViewEditingControl.EditingControlWantsInputKey
            Select Case keyData And Keys.KeyCode
                Case Keys.Left
                    Return SelectionStart > 0 OrElse SelectionLength > 0
                Case Keys.Right
                    Return SelectionStart < Text.Length OrElse SelectionLength > 0
                Case Keys.Home, Keys.End, Keys.Delete, Keys.F4
                    Return True
            End Select
            Return Not dataGridViewWantsInputKey
        End Function

        Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
            Return Text
        End Function

        Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
            If selectAll Then
                Me.SelectAll()
            Else
                SelectionStart = Text.Length
            End If
        End Sub

        ''' <summary>
        ''' Any change of the text marks the cell dirty, so the grid commits it when the edit ends.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If _grid IsNot Nothing AndAlso _grid.EditingControl Is Me AndAlso Not ShowingEntry Then
                _valueChanged = True
                _grid.NotifyCurrentCellDirty(True)
            End If
        End Sub

    End Class

End Namespace
