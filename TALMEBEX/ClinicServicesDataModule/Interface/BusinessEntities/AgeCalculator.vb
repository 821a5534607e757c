Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Whole years, months and days of age between a birth date and a later date. Every count is
    ''' 0 without a birth date or when the birth date is after the other date.
    ''' </summary>
    Friend NotInheritable Class AgeCalculator

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Completed months: born 31 January, a month is complete on the last day of February.
        ''' </summary>
        Public Shared Function Months(ByVal birthDate As Date?, ByVal asOf As Date) As Integer
            If Not birthDate.HasValue OrElse birthDate.Value.Date > asOf.Date Then
                Return 0
            End If
            Dim born As Date = birthDate.Value.Date
            Dim count As Integer = (asOf.Year - born.Year) * 12 + asOf.Month - born.Month
            If born.AddMonths(count) > asOf.Date Then
                count -= 1
            End If
            Return count
        End Function

        ''' <summary>
        ''' Completed years: born 29 February, a year is complete on 28 February.
        ''' </summary>
        Public Shared Function Years(ByVal birthDate As Date?, ByVal asOf As Date) As Integer
            Return Months(birthDate, asOf) \ 12
        End Function

        Public Shared Function Days(ByVal birthDate As Date?, ByVal asOf As Date) As Integer
            If Not birthDate.HasValue OrElse birthDate.Value.Date > asOf.Date Then
                Return 0
            End If
            Return CInt((asOf.Date - birthDate.Value.Date).TotalDays)
        End Function

    End Class

End Namespace
