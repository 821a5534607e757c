Imports TALMEBEX.Infrastructure.Control

Public Class WICDateTimePickerTests

    Private Class Entry
        Public Property Day As Date?
    End Class

    ''' <summary>
    ''' Hooks all three date events to one list and returns that list, so a test can read back which
    ''' events fired and in what order; the list fills as the picker raises events.
    ''' </summary>
    Private Shared Function Watch(ByVal picker As WICDateTimePicker) As List(Of String)
        Dim seen As New List(Of String)
        AddHandler picker.ValidDateEntered, Sub() seen.Add("valid")
        AddHandler picker.InvalidDateEntered, Sub() seen.Add("invalid")
        AddHandler picker.IncompleteDateEntered, Sub() seen.Add("incomplete")
        Return seen
    End Function

    <Fact>
    Public Sub TakesAFullDateAsSoonAsItIsTyped()
        Dim picker As New WICDateTimePicker
        Dim seen As List(Of String) = Watch(picker)

        ' Setting Text alone, without a validation pass, is enough for a complete date to raise
        ' the valid event and update Value.
        picker.Text = "2/3/2024"

        Assert.Equal({"valid"}, seen)
        Assert.Equal(New Date(2024, 2, 3), picker.Value)
    End Sub

    <Fact>
    Public Sub ReadsEightDigitsInTheOrderOfTheFormat()
        Dim picker As New WICDateTimePicker With {.CustomFormat = "yyyy-MM-dd"}

        ' Eight digits with no separators are split in the order of the custom format, here year,
        ' month and day: 2024, 11 and 05.
        picker.Text = "20241105"

        Assert.Equal(New Date(2024, 11, 5), picker.NullableValue.Value)
    End Sub

    <Fact>
    Public Sub ReportsAnImpossibleDateAndKeepsTheLastGoodOne()
        Dim picker As New WICDateTimePicker With {.Value = New Date(2024, 5, 6)}
        Dim seen As List(Of String) = Watch(picker)

        ' February has no 30th, so only the invalid event fires and Value keeps the date set
        ' before.
        picker.Text = "02/30/2024"

        Assert.Equal({"invalid"}, seen)
        Assert.Equal(New Date(2024, 5, 6), picker.Value)
    End Sub

    <Fact>
    Public Sub ReportsAPartlyTypedDateWhenTheUserLeavesIt()
        Using form As New Form
            Dim picker As New WICDateTimePicker
            form.Controls.Add(picker)
            Dim seen As List(Of String) = Watch(picker)

            ' Month and day without a year raise nothing while typed; only the validation pass on
            ' leaving reports the date as incomplete.
            picker.Text = "2/3"
            Assert.Empty(seen)
            form.ValidateChildren()

            Assert.Equal({"incomplete"}, seen)
            Assert.True(picker.IncompleteDate)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmptyEntryIsNoDateWrittenAsNothingOrIncompleteWhenADateIsNeeded()
        Using form As New Form
            Dim entry As New Entry With {.Day = New Date(2024, 1, 9)}
            ' CanBeNull decides what empty text means: where it is allowed, empty is a valid date
            ' passed through the binding as Nothing; where it is not, empty is reported incomplete
            ' and Value falls to Date.MinValue.
            Dim mayBeEmpty As New WICDateTimePicker With {.CanBeNull = True}
            Dim needed As New WICDateTimePicker With {.CanBeNull = False, .Value = New Date(2024, 1, 9)}
            form.Controls.Add(mayBeEmpty)
            form.Controls.Add(needed)
            ' Formatting is on, so the Nothing that the picker gives for empty reaches the Date?
            ' property.
            mayBeEmpty.DataBindings.Add(New Binding("NullableDateOnly", entry, "Day", True))
            Dim mayBeEmptySeen As List(Of String) = Watch(mayBeEmpty)
            Dim neededSeen As List(Of String) = Watch(needed)
            form.Show()

            mayBeEmpty.Text = ""
            needed.Text = ""
            form.ValidateChildren()

            Assert.Equal({"valid"}, mayBeEmptySeen)
            Assert.Null(entry.Day)
            Assert.Equal({"incomplete"}, neededSeen)
            Assert.Equal(Date.MinValue, needed.Value)
        End Using
    End Sub

End Class
