Imports TALMEBEX.Infrastructure.Interface

Public Class WICExtensionsTests

    <Fact>
    Public Sub IsEqualTakesNothingForAnEmptyCodeButEqualsMeNeverMatchesAMissingValue()
        Dim missing As String = Nothing

        ' IsEqual treats Nothing as equal to an empty string and ignores outer spaces and case;
        ' EqualsMe also ignores spaces and case but returns False when the left side is Nothing.
        Assert.True(missing.IsEqual(String.Empty))
        Assert.True(" yes ".IsEqual("YES"))
        Assert.False(missing.EqualsMe(String.Empty))
        Assert.True("Calendar ".EqualsMe("CALENDAR"))
    End Sub

    <Fact>
    Public Sub NullableDatesAreEqualOnTheSameCalendarDay()
        Dim morning As DateTimeOffset? = New DateTimeOffset(2024, 3, 1, 8, 0, 0, TimeSpan.FromHours(-8))
        Dim evening As DateTimeOffset? = New DateTimeOffset(2024, 3, 1, 22, 30, 0, TimeSpan.Zero)
        Dim nextDay As DateTimeOffset? = New DateTimeOffset(2024, 3, 2, 0, 0, 0, TimeSpan.Zero)
        Dim missing As DateTimeOffset? = Nothing

        ' Only the calendar day counts: 08:00 and 22:30 on the same day match even with different
        ' offsets, midnight of the next day does not, two Nothing values are equal and one Nothing
        ' against a date is not.
        Assert.True(morning.NullableDTOConvertAndEquals(evening))
        Assert.False(evening.NullableDTOConvertAndEquals(nextDay))
        Assert.False(morning.NullableDTOConvertAndEquals(missing))
        Assert.True(missing.NullableDTOConvertAndEquals(Nothing))
    End Sub

    <Fact>
    Public Sub ReadsADateWithOffsetAsWrittenWithoutApplyingTheOffset()
        ' The clock time stays as written, 09:00:43, and is not moved by the -07:00 offset; text
        ' that isn't a date gives Nothing.
        Assert.Equal(New Date(2011, 1, 15, 9, 0, 43), "2011-01-15T09:00:43-07:00".ToDateFromDTOWithoutOffset().Value)
        Assert.Null("no date".ToDateFromDTOWithoutOffset())
    End Sub

    <Fact>
    Public Sub AssignsCodesTrimmedInCapitalsAndBlankAsNoCode()
        ' The code is trimmed and upper-cased, and text that is only whitespace gives Nothing.
        Assert.Equal("YES", " yes".AssignCode())
        Assert.Null("  ".AssignCode())
    End Sub

End Class
