Namespace Infrastructure.Control

    ''' <summary>
    ''' The grid of the screens: the house style (SetGridStyle), the staff member's rights on its
    ''' rows (SetSecurity), and the buttons that add and remove its rows. The screen validates the
    ''' row being worked on and sets RowValid; while it is False the user cannot move to another
    ''' row (by mouse or keyboard) and the add-row button is off, so a row is finished before
    ''' another is started. Leaving the grid itself stays possible, to remove the row or cancel.
    ''' A value that cannot be stored in its cell is shown as the cell's error and the edit goes on.
    ''' </summary>
    Public Class WICDataGridView
        Inherits DataGridView

        Private _addRowButton As Button
        Private _removeRowButton As Button
        Private _rowValid As Boolean = True
        Private _rowEditing As Integer = -1
        Private _canAdd As Boolean = True
        Private _canEdit As Boolean = True
        Private _canDelete As Boolean = True
        Private _movingCurrentCell As Boolean

        ''' <summary>
        ''' The screen's button that adds a row; the grid turns it on and off with RowValid and the
        ''' add right.
        ''' </summary>
        Public Property AddRowButton() As Button
            Get
                Return _addRowButton
            End Get
            Set(ByVal value As Button)
                _addRowButton = value
                UpdateButtons()
            End Set
        End Property

        ''' <summary>
        ''' The screen's button that removes the current row; the grid turns it on with the delete
        ''' right when there are rows (SetSecurity), and off when the last row is gone.
        ''' </summary>
        Public Property RemoveRowButton() As Button
            Get
                Return _removeRowButton
            End Get
            Set(ByVal value As Button)
                _removeRowButton = value
                UpdateButtons()
            End Set
        End Property

        ''' <summary>
        ''' Whether the row being worked on passed the screen's validation. False keeps the user on
        ''' that row and turns the add-row button off.
        ''' </summary>
        Public Property RowValid() As Boolean
            Get
                Return _rowValid
            End Get
            Set(ByVal value As Boolean)
                _rowValid = value
                If _addRowButton IsNot Nothing Then
                    _addRowButton.Enabled = _canAdd AndAlso _rowValid
                End If
            End Set
        End Property

        ''' <summary>
        ''' The index of the row whose cells are being edited, -1 when none: set when an edit
        ''' starts and cleared once the user has left the row.
        ''' </summary>
        Public Property RowEditing() As Integer
            Get
                Return _rowEditing
            End Get
            Set(ByVal value As Integer)
                _rowEditing = value
            End Set
        End Property

        ''' <summary>
        ''' Applies the staff member's rights on the rows: adding (the add-row button), changing
        ''' (the grid is read-only without it) and removing (the remove-row button, which also
        ''' needs a row to remove).
        ''' </summary>
        Public Sub SetSecurity(ByVal canAdd As Boolean, ByVal canEdit As Boolean, ByVal canDelete As Boolean)
            _canAdd = canAdd
            _canEdit = canEdit
            _canDelete = canDelete
            Me.ReadOnly = Not canEdit
            UpdateButtons()
        End Sub

        ''' <summary>
        ''' The house style: bold white-on-navy centred column headers, white rows alternating
        ''' with pale blue, navy selection, light grid lines, no row resizing, and read-only columns
        ''' on a grey background.
        ''' </summary>
        Public Sub SetGridStyle()
            EnableHeadersVisualStyles = False
            ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize

            Dim header As New DataGridViewCellStyle
            header.Alignment = DataGridViewContentAlignment.MiddleCenter
            header.BackColor = Color.MidnightBlue
            header.ForeColor = Color.WhiteSmoke
            header.SelectionBackColor = Color.MidnightBlue
            header.SelectionForeColor = Color.WhiteSmoke
            header.Font = New Font("Tahoma", 8.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            header.WrapMode = DataGridViewTriState.False
            ColumnHeadersDefaultCellStyle = header

            Dim rowsStyle As New DataGridViewCellStyle
            rowsStyle.BackColor = Color.White
            rowsStyle.ForeColor = Color.Black
            rowsStyle.SelectionBackColor = Color.Navy
            rowsStyle.SelectionForeColor = Color.White
            rowsStyle.Font = New Font("Tahoma", 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            RowsDefaultCellStyle = rowsStyle

            Dim alternate As New DataGridViewCellStyle
            alternate.BackColor = Color.AliceBlue
            AlternatingRowsDefaultCellStyle = alternate

            BackgroundColor = SystemColors.Window
            GridColor = Color.LightSteelBlue
            AllowUserToResizeRows = False
            RowHeadersDefaultCellStyle.BackColor = Color.MidnightBlue
            RowHeadersDefaultCellStyle.SelectionBackColor = Color.MidnightBlue

            For Each column As DataGridViewColumn In Columns
                If column.ReadOnly Then
                    column.DefaultCellStyle.BackColor = Color.Gainsboro
                End If
            Next
        End Sub

        Private Sub UpdateButtons()
            If _addRowButton IsNot Nothing Then
                _addRowButton.Enabled = _canAdd AndAlso _rowValid
            End If
            If _removeRowButton IsNot Nothing Then
                _removeRowButton.Enabled = _canDelete AndAlso RowCount > 0
            End If
        End Sub

        ''' <summary>
        ''' With the last row gone there is nothing left to remove.
        ''' </summary>
        Protected Overrides Sub OnRowsRemoved(ByVal e As DataGridViewRowsRemovedEventArgs)
            MyBase.OnRowsRemoved(e)
            If _removeRowButton IsNot Nothing AndAlso RowCount = 0 Then
                _removeRowButton.Enabled = False
            End If
        End Sub

        ''' <summary>
        ''' EditOnEnter puts a cell into editing when it becomes current while the user is on the
        ''' grid (as on the .NET Framework), not when binding makes the first cell current before
        ''' the screen shows (as Mono's grid does): an edit begun then would hold the cell's value
        ''' from before the screen set its rows (a check box ticked after binding shows unticked)
        ''' and write that value back when it ends.
        ''' </summary>
        Protected Overrides Function SetCurrentCellAddressCore(ByVal columnIndex As Integer, ByVal rowIndex As Integer, ByVal setAnchorCellAddress As Boolean, ByVal validateCurrentCell As Boolean, ByVal throughMouseClick As Boolean) As Boolean
            _movingCurrentCell = True
            Try
                Return MyBase.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick)
            Finally
                _movingCurrentCell = False
            End Try
        End Function

        Public Overrides Function BeginEdit(ByVal selectAll As Boolean) As Boolean
            If _movingCurrentCell AndAlso Not ContainsFocus Then
                Return False
            End If
            Return MyBase.BeginEdit(selectAll)
        End Function

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            MyBase.OnCellBeginEdit(e)
            If Not e.Cancel Then
                _rowEditing = e.RowIndex
            End If
        End Sub

        Protected Overrides Sub OnRowValidated(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnRowValidated(e)
            If e.RowIndex = _rowEditing Then
                _rowEditing = -1
            End If
        End Sub

        ''' <summary>
        ''' A click on a cell of another row is ignored while the current row is not valid. A press
        ''' on the grid gives it the focus, so that the edit it begins takes the keys: Mono's own
        ''' select on the press does nothing while the grid's container still counts the grid as
        ''' its active control after the focus went elsewhere.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If Not ContainsFocus Then
                Focus()
            End If
            If Not _rowValid AndAlso CurrentCell IsNot Nothing Then
                Dim hit As HitTestInfo = HitTest(e.X, e.Y)
                If hit.RowIndex >= 0 AndAlso hit.RowIndex <> CurrentCell.RowIndex Then
                    Return
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>
        ''' The keys that would take the user to another row do nothing while the current row is
        ''' not valid; moving within the row still works. Enter first ends the cell's edit, so the
        ''' row is judged on the value taken.
        ''' </summary>
        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If e.KeyCode = Keys.Enter AndAlso IsCurrentCellInEditMode Then
                EndEdit()
            End If
            If Not _rowValid AndAlso CurrentCell IsNot Nothing AndAlso LeavesRow(e) Then
                Return True
            End If
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        Private Function LeavesRow(ByVal e As KeyEventArgs) As Boolean
            Select Case e.KeyCode
                Case Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Enter
                    Return True
                Case Keys.Home, Keys.End
                    Return e.Control
                Case Keys.Tab
                    Dim visible As List(Of DataGridViewColumn) = Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
                    If visible.Count = 0 Then
                        Return False
                    End If
                    Dim edge As DataGridViewColumn = If(e.Shift, visible.First(), visible.Last())
                    Return CurrentCell.ColumnIndex = edge.Index
            End Select
            Return False
        End Function

        ''' <summary>
        ''' A value that cannot be stored (for example a date that is no date) stays in the cell
        ''' being edited, with the reason as the cell's error, instead of a message box.
        ''' </summary>
        Protected Overrides Sub OnDataError(ByVal displayErrorDialogIfNoHandler As Boolean, ByVal e As DataGridViewDataErrorEventArgs)
            MyBase.OnDataError(False, e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso e.Exception IsNot Nothing Then
                Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = e.Exception.Message
            End If
            e.ThrowException = False
            e.Cancel = True
        End Sub

        Protected Overrides Sub OnCellValidated(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValidated(e)
            If e.RowIndex >= 0 AndAlso e.RowIndex < Rows.Count AndAlso e.ColumnIndex >= 0 Then
                Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = String.Empty
            End If
        End Sub

    End Class

End Namespace
