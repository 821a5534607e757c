Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Namespace Health

    ''' <summary>
    ''' Each test builds one participant through HealthFamily and checks which record of a list
    ''' counts as current.
    ''' </summary>
    Public Class CurrentRecordTests

        <Fact>
        Public Sub TheRecordBeingEnteredIsCurrentElseTheLatestRecorded()
            Dim participant As cParticipant = HealthFamily.AddParticipant(New cBenefitFamily(True), HealthFamily.DaysAgo(400), "C")
            Dim older As New cAnthro With {.RecordedDt = DateTimeOffset.Now.AddDays(-30)}
            Dim latest As New cAnthro With {.RecordedDt = DateTimeOffset.Now.AddDays(-2)}
            ' The list holds latest before older, so CurrentAnthro picks by RecordedDt, not by
            ' position. With no blood work records, CurrentBloodWork is Nothing.
            participant.cAnthroList.AddRange({latest, older})

            Assert.Same(latest, participant.CurrentAnthro)
            Assert.Null(participant.CurrentBloodWork)

            ' A record marked IsNew wins over the saved ones even though its RecordedDt, 60 days
            ' back, is older than both.
            Dim entering As New cAnthro With {.IsNew = True, .RecordedDt = DateTimeOffset.Now.AddDays(-60)}
            participant.cAnthroList.Add(entering)
            Assert.Same(entering, participant.CurrentAnthro)
        End Sub

        <Fact>
        Public Sub ThePregnancyInProgressEndsWithItsDelivery()
            Dim participant As cParticipant = HealthFamily.AddParticipant(New cBenefitFamily(True), HealthFamily.DaysAgo(9000), "P")
            Dim earlier As New cPregnancy With {.InsertDt = DateTimeOffset.Now.AddYears(-2), .ActualDeliveryDt = DateTimeOffset.Now.AddYears(-1)}
            Dim latest As New cPregnancy With {.InsertDt = DateTimeOffset.Now.AddDays(-100), .LastMenstrualPeriodDate = HealthFamily.DaysAgo(171)}
            ' The earlier pregnancy already has a delivery date. The latest one's last period
            ' began 171 days ago: 171 = 24 × 7 + 3, written "24 3/7". The expected delivery is
            ' that date plus 280 days, in MM/dd/yyyy.
            participant.cPregnancyList.AddRange({latest, earlier})

            Assert.Same(latest, participant.CurrentPregnancy)
            Assert.Equal("24 3/7", participant.WeeksGestationString)
            Assert.Equal(HealthFamily.DaysAgo(171).AddDays(280).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture), participant.ExpectedDeliveryDateString)

            ' Once delivered, CurrentPregnancy is Nothing while LatestPregnancyRecord still
            ' returns the record, and the weeks string turns empty.
            latest.ActualDeliveryDtDate = Date.Today
            Assert.Null(participant.CurrentPregnancy)
            Assert.Same(latest, participant.LatestPregnancyRecord)
            Assert.Equal(String.Empty, participant.WeeksGestationString)
        End Sub

        <Fact>
        Public Sub TheCurrentRiskAssessmentSaysWhetherTheParticipantIsAtHighRisk()
            Dim participant As cParticipant = HealthFamily.AddParticipant(New cBenefitFamily(True), HealthFamily.DaysAgo(400), "C")
            Dim earlier As New cRiskHeader With {.RecordedDt = DateTimeOffset.Now.AddMonths(-6)}
            earlier.cRiskDetList.Add(New cRiskDet With {.ParticipantRiskCd = "103", .HighRiskIn = True})
            Dim current As New cRiskHeader With {.RecordedDt = DateTimeOffset.Now.AddDays(-1)}
            current.cRiskDetList.AddRange({New cRiskDet With {.ParticipantRiskCd = "1001"}, New cRiskDet With {.ParticipantRiskCd = "V1"}, New cRiskDet With {.ParticipantRiskCd = "201"}})
            ' The high-risk 103 sits only in the earlier header, so IsHighRiskYesNo reads "No"
            ' from the current one.
            participant.cRiskHeaderList.AddRange({earlier, current})

            Assert.Equal("No", participant.IsHighRiskYesNo)
            ' Sorting by Risksort puts 201 before 1001, unlike plain text order, and V1 last.
            current.cRiskDetList.SortList("Risksort", ComponentModel.ListSortDirection.Ascending)
            Assert.Equal({"201", "1001", "V1"}, current.cRiskDetList.Select(Function(risk) risk.ParticipantRiskCd))

            ' After sorting, index 1 is 1001, and marking it high risk turns the answer to "Yes".
            current.cRiskDetList(1).HighRiskIn = True
            Assert.Equal("Yes", participant.IsHighRiskYesNo)
        End Sub

    End Class

End Namespace
