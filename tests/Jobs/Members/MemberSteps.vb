Imports TALMEBEX.ErrorMessageController.Interface.Services

Namespace Jobs.Members

    ''' <summary>
    ''' What a user does in the member dialogs, and what the tests read back from them.
    ''' </summary>
    Friend Module MemberSteps

        ''' <summary>
        ''' Clicks the radio button with the mouse.
        ''' </summary>
        Public Sub Choose(ByVal view As Control, ByVal name As String)
            Dim radio As RadioButton = Dialogs.Find(Of RadioButton)(view, name)
            Assert.True(radio.Enabled, name & " is disabled.")
            Dialogs.MouseClick(radio, New Drawing.Point(6, radio.Height \ 2))
        End Sub

        ''' <summary>
        ''' The names of the radio buttons that are enabled.
        ''' </summary>
        Public Function EnabledRadios(ByVal view As Control, ByVal ParamArray names As String()) As String
            Return String.Join(",", names.Where(Function(n) Dialogs.Find(Of RadioButton)(view, n).Enabled))
        End Function

        ''' <summary>
        ''' The grid's rows as the user sees them: the shown cells of each row joined by "|".
        ''' </summary>
        Public Function Rows(ByVal view As Control, ByVal gridName As String) As List(Of String)
            Dim grid As DataGridView = Dialogs.Find(Of DataGridView)(view, gridName)
            Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(row) String.Join("|", row.Cells.Cast(Of DataGridViewCell)() _
                .Where(Function(cell) cell.OwningColumn.Visible).Select(Function(cell) CStr(cell.FormattedValue)))).ToList()
        End Function

        ''' <summary>
        ''' Clicks a cell of the grid's row, which makes the row current.
        ''' </summary>
        Public Sub PickRow(ByVal view As Control, ByVal gridName As String, ByVal row As Integer, Optional ByVal column As String = Nothing)
            Dim grid As DataGridView = Dialogs.Find(Of DataGridView)(view, gridName)
            grid.CurrentCell = If(column Is Nothing, grid.Rows(row).Cells(0), grid.Rows(row).Cells(column))
        End Sub

        ''' <summary>
        ''' Types text into a cell of the grid's last row and leaves the cell.
        ''' </summary>
        Public Sub TypeCell(ByVal view As Control, ByVal gridName As String, ByVal column As String, ByVal text As String)
            Dim grid As DataGridView = Dialogs.Find(Of DataGridView)(view, gridName)
            PickRow(view, gridName, grid.Rows.Count - 1, column)
            grid.BeginEdit(True)
            grid.EditingControl.Text = text
            grid.EndEdit()
        End Sub

        ''' <summary>
        ''' The text of the message with this number, as the program shows it.
        ''' </summary>
        Public Function MessageText(ByVal run As ProgramRun, ByVal number As Integer) As String
            Return run.Root.Services.Get(Of IErrorMessageService)(True).GetErrorMessage(number).PublicErrorDc
        End Function

    End Module

End Namespace
