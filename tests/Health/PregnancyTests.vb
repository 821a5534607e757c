Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Namespace Health

    Public Class PregnancyTests

        <Fact>
        Public Sub WeeksGestationCountFromTheExpectedDateWithoutALastPeriodAndStopAtDelivery()
            Dim expected As New Date(2024, 7, 1)
            Dim pregnancy As New cPregnancy With {.ExpectedDeliveryDt = New DateTimeOffset(expected)}

            ' Without a last period date, the start is ExpectedDeliveryDt less 280 days.
            Assert.Equal(expected.AddDays(-280), pregnancy.PregnancyStartDate.Value)
            ' Eleven days before the due date is day 269, or 38 weeks 3 days, returned as 38.3:
            ' the digit after the point counts days, not tenths. A date before the start gives
            ' Nothing.
            Assert.Equal(38.3D, pregnancy.WeeksGestation(expected.AddDays(-11)))
            Assert.Null(pregnancy.WeeksGestation(expected.AddDays(-281)))

            ' Delivery 14 days early, on day 266, fixes gestation at 38 weeks 0 days for any later
            ' date asked.
            pregnancy.ActualDeliveryDt = New DateTimeOffset(expected.AddDays(-14))
            Assert.Equal(38D, pregnancy.WeeksGestation(expected.AddDays(30)))
        End Sub

        <Fact>
        Public Sub WeightGainCountsTheLatestWeightTakenDuringThePregnancy()
            Dim participant As cParticipant = HealthFamily.AddParticipant(New cBenefitFamily(True), HealthFamily.DaysAgo(9000), "P")
            Dim pregnancy As New cPregnancy With {.LastMenstrualPeriodDate = HealthFamily.DaysAgo(100), .PrepregnancyWtLB = 130D}
            participant.cPregnancyList.Add(pregnancy)
            ' The weighing 120 days ago falls before the last period, 100 days ago. The latest
            ' weighing inside the pregnancy, 133 two days ago, less the 130 pre-pregnancy weight
            ' gives 3, not the 140 peak.
            For Each weighed As KeyValuePair(Of Integer, Decimal) In {New KeyValuePair(Of Integer, Decimal)(120, 128D),
                                                                       New KeyValuePair(Of Integer, Decimal)(30, 135D),
                                                                       New KeyValuePair(Of Integer, Decimal)(15, 140D),
                                                                       New KeyValuePair(Of Integer, Decimal)(2, 133D)}
                participant.cAnthroList.Add(New cAnthro With {.CollectedDt = New DateTimeOffset(HealthFamily.DaysAgo(weighed.Key)), .RecordedDt = New DateTimeOffset(HealthFamily.DaysAgo(weighed.Key)), .WeightLBS = weighed.Value})
            Next

            Assert.Equal(3D, participant.WeightGainInLBs)
            ' Postpartum gain is Nothing while no delivery is recorded.
            Assert.Null(participant.WeightGainInLBsPP)

            ' With delivery 10 days ago, the in-pregnancy gain turns Nothing. The postpartum
            ' figure uses the latest weight before delivery, 140 from 15 days ago: 140 − 130 = 10.
            pregnancy.ActualDeliveryDt = New DateTimeOffset(HealthFamily.DaysAgo(10))
            Assert.Null(participant.WeightGainInLBs)
            Assert.Equal(10D, participant.WeightGainInLBsPP)
        End Sub

        <Fact>
        Public Sub GestationAtBirthComesFromTheMothersPregnancyElseTheRecordsElseFullTerm()
            Dim family As New cBenefitFamily(True)
            Dim mother As cParticipant = HealthFamily.AddParticipant(family, HealthFamily.DaysAgo(9000), "B")
            Dim infant As cParticipant = HealthFamily.AddParticipant(family, HealthFamily.DaysAgo(20), "I")
            ' With no records the infant counts as full term, 40 weeks. A birth measurement's
            ' WeeksGestationNr, here 39.2, takes over next.
            Assert.Equal(40D, infant.CalcWksGestBasedOnPregRecord(Nothing))

            Dim birth As New cAnthro With {.BirthMeasureIn = True, .WeeksGestationNr = 39.2D}
            infant.cAnthroList.Add(birth)
            Assert.Equal(39.2D, infant.CalcWksGestBasedOnPregRecord(Nothing))

            ' The mother's pregnancy, tied to the infant through cInfantBorn.FmemId and
            ' MomPart_ID, wins over both. Last period 270 days ago and birth 20 days ago give 250
            ' days, or 35 weeks 5 days, returned as 35.5.
            Dim pregnancy As New cPregnancy With {.Part_ID = mother.ID, .LastMenstrualPeriodDate = HealthFamily.DaysAgo(20 + 250)}
            pregnancy.cInfantBornList.Add(New cInfantBorn With {.FmemId = infant.FMem_ID})
            mother.cPregnancyList.Add(pregnancy)
            infant.MomPart_ID = mother.ID
            Assert.Equal(35.5D, infant.CalcWksGestBasedOnPregRecord(Nothing))
        End Sub

    End Class

End Namespace
