Imports System.Data
Imports System.Drawing
Imports TALMEBEX.Infrastructure.Control

Public Class ControlRulesTests

    ''' <summary>Opens the grid's key handling to the test.</summary>
    Private Class KeyedGrid
        Inherits WICDataGridView
        ''' <summary>
        ''' Wraps the key in a KeyEventArgs and sends it through the grid's protected
        ''' ProcessDataGridViewKey, so the test sees the grid's own navigation decision; the Boolean
        ''' says whether the grid handled the key.
        ''' </summary>
        Public Function Press(ByVal key As Keys) As Boolean
            Return ProcessDataGridViewKey(New KeyEventArgs(key))
        End Function
    End Class

    ''' <summary>
    ''' Two rows give the Down key somewhere to go, so the current row index shows whether the grid
    ''' let the user leave row 0.
    ''' </summary>
    <Fact>
    Public Sub AGridRowThatIsNotValidKeepsTheUserOnItAndTheAddButtonOff()
        Using form As New Form
            Dim grid As New KeyedGrid
            Dim add As New Button
            grid.Columns.Add("Name", "Name")
            grid.Rows.Add("Ann")
            grid.Rows.Add("Bob")
            ' Links the button to the grid so its Enabled state follows the row's validity, as the
            ' asserts after each press check.
            grid.AddRowButton = add
            form.Controls.Add(grid)
            form.Controls.Add(add)
            ' The form is shown so the grid runs with created handles, as it would on screen,
            ' before the current cell is set and keys are pressed.
            form.Show()
            grid.CurrentCell = grid.Rows(0).Cells(0)

            ' The same Down press gives opposite results depending only on RowValid at the moment
            ' of the press.
            grid.RowValid = False
            grid.Press(Keys.Down)
            Assert.Equal(0, grid.CurrentCell.RowIndex)
            Assert.False(add.Enabled)

            grid.RowValid = True
            grid.Press(Keys.Down)
            Assert.Equal(1, grid.CurrentCell.RowIndex)
            Assert.True(add.Enabled)
        End Using
    End Sub

    Private Class Visit
        ''' <summary>
        ''' The -7 hour offset matters: 23:30 at -7 hours is 06:30 UTC on the next day, so the
        ''' expected text only matches if the binding formats the value as written, without
        ''' converting it.
        ''' </summary>
        Public Property Seen As DateTimeOffset = New DateTimeOffset(2024, 7, 4, 23, 30, 0, TimeSpan.FromHours(-7))
        ''' <summary>
        ''' Starts with a value so that writing back an empty entry has to clear it to Nothing.
        ''' </summary>
        Public Property Weight As Decimal? = 12.5D
    End Class

    <Fact>
    Public Sub WicBindingFormatsDatesWithOffsetAndGivesAnEmptyEntryBackAsNothing()
        Using form As New Form
            Dim visit As New Visit
            Dim seen As New Label
            Dim weight As New TextBox
            form.Controls.Add(seen)
            form.Controls.Add(weight)
            ' Binding arguments in order: formatting on, source updated on validation, no null
            ' value, and MM/dd/yyyy as the format string.
            seen.DataBindings.Add(New WicBinding("Text", visit, "Seen", True, DataSourceUpdateMode.OnValidation, Nothing, "MM/dd/yyyy"))
            weight.DataBindings.Add(New WicBinding("Text", visit, "Weight", True))
            form.Show()

            ' WriteValue pushes the empty text to the source at once, without waiting for
            ' validation; the Decimal? property must end up as Nothing rather than failing to
            ' parse.
            weight.Text = ""
            weight.DataBindings(0).WriteValue()

            Assert.Equal("07/04/2024", seen.Text)
            Assert.Null(visit.Weight)
        End Using
    End Sub

    ''' <summary>
    ''' A mouse click chooses a toggled radio button of a group with none checked (Mono checks a
    ''' button that the press gives the focus, before the click), and unchecks it when checked.
    ''' </summary>
    <Fact>
    Public Sub AToggledRadioButtonIsChosenByAClickAndUncheckedByAClickOnItWhenChecked()
        ' Each radio button sits alone in its own panel, so neither is checked at the start and
        ' neither has a sibling that could uncheck it.
        Using form As New Form
            Dim plain As New RadioButton
            Dim own As New ToggleRadioButton
            Dim extender As New WICExtender
            Dim group As New Panel
            ' A default Panel is 100 pixels high, so a Top of 110 keeps the second panel clear of
            ' the first and each click lands on its own button.
            Dim other As New Panel With {.Top = 110}
            group.Controls.Add(plain)
            other.Controls.Add(own)
            form.Controls.Add(group)
            form.Controls.Add(other)
            extender.SetToggle(plain, True)
            extender.SetToggle(own, True)
            form.Show()

            ' A real mouse click is used instead of PerformClick, so the focus change on press
            ' comes before the click, as the summary describes.
            Dialogs.MouseClick(plain)
            Dialogs.MouseClick(own)
            Assert.True(plain.Checked)
            Assert.True(own.Checked)

            ' A second click on a checked button is the toggling behaviour; a standard RadioButton
            ' would stay checked.
            Dialogs.MouseClick(plain)
            Dialogs.MouseClick(own)
            Assert.False(plain.Checked)
            Assert.False(own.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub ARequiredLabelIsMarkedAndKeepsItsMarkWhenItsTextChanges()
        ' Black is set explicitly so that clearing Required can be checked to bring back the
        ' earlier colour.
        Dim label As New Label With {.Text = "Start Date", .ForeColor = Color.Black}
        Dim extender As New WICExtender

        extender.SetRequired(label, True)
        Assert.Equal("*Start Date", label.Text)
        Assert.Equal(Color.Red, label.ForeColor)

        ' New text set after marking must still get the asterisk, so the mark is applied again on
        ' each text change; clearing Required then gives back the bare text.
        label.Text = "End Date"
        Assert.Equal("*End Date", label.Text)

        extender.SetRequired(label, False)
        Assert.Equal("End Date", label.Text)
        Assert.Equal(Color.Black, label.ForeColor)
    End Sub

    Private Class Code
        Public Property AssignedCd As String
        Public Property LongDc As String
    End Class

    <Fact>
    Public Sub AComboOffersTheActiveCodesAndAnInactiveOneOnlyWhileItIsTheValue()
        Using form As New Form
            Dim male As New Code With {.AssignedCd = "M", .LongDc = "Male"}
            Dim female As New Code With {.AssignedCd = "F", .LongDc = "Female"}
            Dim unknown As New Code With {.AssignedCd = "U", .LongDc = "Unknown"}
            ' With DropDownList the Text can only be an item's display text, so "Unknown" in Text
            ' shows that the inactive code became an item.
            Dim combo As New WICComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
            form.Controls.Add(combo)
            form.Show()
            ' AssignedCd is the value compared with SelectedValue, and LongDc is the text shown
            ' for each item.
            combo.ValueMember = "AssignedCd"
            combo.DisplayMember = "LongDc"
            ' MyList holds every code and MyActiveList only the ones to offer, so only the two
            ' active codes are items at first.
            combo.MyList = New List(Of Code) From {male, female, unknown}
            combo.MyActiveList = New List(Of Code) From {male, female}
            Assert.Equal(2, combo.Items.Count)

            ' Selecting an inactive code brings it in from MyList, so Items grows from 2 to 3
            ' while it is the value.
            combo.SelectedValue = "U"

            Assert.Equal(3, combo.Items.Count)
            Assert.Equal("U", combo.SelectedValue)
            Assert.Equal("Unknown", combo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AnHIERecordIsAcceptedWithItsValuesAndRejectedByTheSameID()
        ' The HIEColumns names give the columns DisplayData reads; every cell is text, so dates
        ' and measures have to be parsed.
        Dim table As New DataTable
        table.Columns.Add(HIEColumns.AnthroDt)
        table.Columns.Add(HIEColumns.WeightLBS)
        table.Columns.Add(HIEColumns.HeightInches)
        table.Columns.Add(HIEColumns.HeadCircumferenceInches)
        table.Rows.Add("2026-11-02T09:30:00-08:00", "25.4", "32.25", "18.1")
        ' This row has only a head circumference, and DisplayData returns False for it.
        table.Rows.Add("2026-11-03T09:30:00-08:00", Nothing, Nothing, "18.1")
        ' ShowHead2PiR is off, and the accepted event reports no head circumference even though
        ' the shown row has 18.1.
        Dim anthro As New HIEAnthro With {.ID = Guid.NewGuid(), .ShowHead2PiR = False}
        Dim events As New List(Of HIEAnthroEventArgs)
        ' Both events go into one list, so the asserts check their order as well: accept first,
        ' then reject.
        AddHandler anthro.DataAccepted, Sub(sender, e) events.Add(e)
        AddHandler anthro.DataRejected, Sub(sender, e) events.Add(e)

        ' The partial row is shown first; the accept event must carry the values of the full row
        ' shown after it.
        Assert.False(anthro.DisplayData(table.Rows(1), True))
        Assert.True(anthro.DisplayData(table.Rows(0), True))
        ' Controls.Find with True searches nested containers, so the radio buttons are found
        ' wherever the layout puts them.
        CType(anthro.Controls.Find("rdoAccept", True)(0), RadioButton).PerformClick()
        CType(anthro.Controls.Find("rdoReject", True)(0), RadioButton).PerformClick()

        Assert.Equal(2, events.Count)
        Assert.Equal(EnumHIEValidationAction.Add, events(0).Action)
        ' BirthIn is True here, with both DisplayData calls passing True.
        Assert.True(events(0).BirthIn)
        Assert.Equal(25.4D, events(0).Weight)
        Assert.Null(events(0).HeadCircumference)
        ' The collected date keeps the row's -8 hour offset instead of being converted.
        Assert.Equal(New DateTimeOffset(2026, 11, 2, 9, 30, 0, TimeSpan.FromHours(-8)), events(0).CollectedDate)
        Assert.Equal(EnumHIEValidationAction.Remove, events(1).Action)
        ' The reject event identifies the record only by the control's ID.
        Assert.Equal(anthro.ID, events(1).Id)
    End Sub

End Class
