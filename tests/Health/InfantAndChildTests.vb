Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom

Namespace Health

    Public Class InfantAndChildTests

        <Fact>
        Public Sub OnlyAPretermBirthHasAnAdjustedAge()
            Dim family As New cBenefitFamily(True)
            Dim preterm As cParticipant = HealthFamily.AddParticipant(family, HealthFamily.DaysAgo(60), "I")
            preterm.ExpectedBirthDtDate = HealthFamily.DaysAgo(20)
            ' Born 60 days ago but due 20 days ago, this infant came 40 days early. GAAge equals
            ' AgeForInfant counted from the due date instead of the birth date.
            Assert.Equal(preterm.AgeForInfant(HealthFamily.DaysAgo(20)), preterm.GAAge)

            Dim beforeDueDate As cParticipant = HealthFamily.AddParticipant(family, HealthFamily.DaysAgo(10), "I")
            ' This infant has not yet reached its due date, 30 days ahead, so its age is in
            ' gestational weeks: 280 − 40 + 10 = 250 days, which is 35 weeks 5 days.
            beforeDueDate.ExpectedBirthDtDate = HealthFamily.DaysAgo(10).AddDays(40)
            Assert.Equal("35 5/7 weeks", beforeDueDate.GAAge)

            Dim term As cParticipant = HealthFamily.AddParticipant(family, HealthFamily.DaysAgo(60), "I")
            term.ExpectedBirthDtDate = HealthFamily.DaysAgo(60).AddDays(21)
            ' Born 21 days before its due date, this infant gets no adjusted age, and GAAge is
            ' empty.
            Assert.Equal(String.Empty, term.GAAge)
        End Sub

        <Fact>
        Public Sub TheLatestBreastfeedingStatusDecidesAndOnlyForTheCategory()
            Dim family As New cBenefitFamily(True)
            Dim infant As cParticipant = HealthFamily.AddParticipant(family, HealthFamily.DaysAgo(90), "I")
            infant.cBreastfeedingList.Add(New cBreastfeeding With {.StartDate = HealthFamily.DaysAgo(90), .BreastfeedingStatusCd = "FULL"})
            ' A FULL status makes IsBreastfeedingInfant true. IsBreastfeedingChild stays false
            ' because the category is I.
            Assert.True(infant.IsBreastfeedingInfant)
            Assert.False(infant.IsBreastfeedingChild)

            ' An interview a week ago with STOP is newer than the 90-day-old breastfeeding start,
            ' which turns the answer false. The record started yesterday is newer still and turns
            ' it back to true.
            infant.cInterviewInfantList.Add(New cInterviewInfant With {.RecordedDt = DateTimeOffset.Now.AddDays(-7), .BFActionCd = "STOP"})
            Assert.False(infant.IsBreastfeedingInfant)

            infant.cBreastfeedingList.Add(New cBreastfeeding With {.StartDate = HealthFamily.DaysAgo(1), .BreastfeedingStatusCd = "some"})
            Assert.True(infant.IsBreastfeedingInfant)
        End Sub

        <Fact>
        Public Sub PercentilesAreSplitByTheAgeTheMeasurementWasTakenAt()
            Dim born As Date = Date.Today.AddMonths(-30)
            Dim child As cParticipant = HealthFamily.AddParticipant(New cBenefitFamily(True), born, "C")
            ' The BMI row has no CollectedDt. It reaches an age only through AnthroID, which
            ' points to this anthro collected at 25 months, so it counts as a child row.
            Dim undated As New cAnthro With {.CollectedDt = New DateTimeOffset(born.AddMonths(25))}
            child.cAnthroList.Add(undated)
            For Each months As Integer In {6, 18, 26}
                child.WeightAges.Add(New WeightAge With {.CollectedDt = New DateTimeOffset(born.AddMonths(months)), .UnadjustedPercentile = months})
                child.WeightHeights.Add(New WeightHeight With {.CollectedDt = New DateTimeOffset(born.AddMonths(months)), .UnadjustedPercentile = months})
            Next
            child.BMIAges.Add(New BMIAge With {.AnthroID = undated.ID, .UnadjustedPercentile = 25})

            ' Weight-for-age rows at 6, 18 and 26 months split into infant (6) and child (18, 26).
            ' Child weight-for-stature keeps only 26, so its lower bound lies between 18 and 26
            ' months.
            Assert.Equal({6D}, child.InfantWeightAges.Select(Function(row) row.UnadjustedPercentile.Value))
            Assert.Equal({18D, 26D}, child.ChildWeightAges.Select(Function(row) row.UnadjustedPercentile.Value))
            Assert.Equal({26D}, child.Childweighttforstature.Select(Function(row) row.UnadjustedPercentile.Value))
            Assert.Equal({25D}, child.ChildBMIAges.Select(Function(row) row.UnadjustedPercentile.Value))
        End Sub

        <Fact>
        Public Sub MeasurementsAreWrittenToThePrecisionTheyAreTakenAt()
            Dim anthro As New cAnthro
            ' The two flags choose the precision. 30.375 gives eighths, "30 3/8", and 30.97 rounds
            ' up to the whole "31". A value under 1 drops the whole part, 150.4 rounds to "150
            ' 1/2", and 7.5 with both flags set gives unreduced sixteenths, "7 8/16".
            Assert.Equal("30 3/8", anthro.ConvertDecimaltoFraction(False, 30.375D, False))
            Assert.Equal("31", anthro.ConvertDecimaltoFraction(False, 30.97D, True))
            Assert.Equal("1/4", anthro.ConvertDecimaltoFraction(False, 0.25D, False))
            Assert.Equal("150 1/2", anthro.ConvertDecimaltoFraction(True, 150.4D, False))
            Assert.Equal("7 8/16", anthro.ConvertDecimaltoFraction(True, 7.5D, True))
        End Sub

    End Class

End Namespace
