Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Namespace Entities

    ''' <summary>
    ''' These tests wire the entities by hand: a participant is put in its member's cParticipantList
    ''' and the member comes from AddMember. Records reach their parents only once
    ''' family.LinkChildren has run, as the VOC test shows.
    ''' </summary>
    Public Class ParticipantTests

        Private Shared Function NewParticipant(ByVal born As Date?) As cParticipant
            Dim family As New cBenefitFamily(True)
            Dim member As cFamilyMember = AddMember(family, "Luz", "Ruiz", born)
            Dim participant As New cParticipant(True, member)
            member.cParticipantList.Add(participant)
            Return participant
        End Function

        <Fact>
        Public Sub MonthsAreCompleteOnTheLastDayOfAShorterMonth()
            Dim participant As New cParticipant()

            ' 1/31 to 2/28 counts as one whole month because 2/28 is the last day of February, but
            ' 2/27 gives 0.
            Assert.Equal(1, participant.CalculateAgeInMonths(#1/31/2023#, #2/28/2023#))
            Assert.Equal(0, participant.CalculateAgeInMonths(#1/31/2023#, #2/27/2023#))
            ' An end date before the birth date gives 0, not a negative count.
            Assert.Equal(0, participant.CalculateAgeInMonths(#3/1/2023#, #2/1/2023#))
        End Sub

        <Fact>
        Public Sub AgeFormatsCountMonthsAndDaysOrYearsAndMonths()
            Dim participant As New cParticipant()

            ' A year counts only once the anniversary is reached: 5/1/1990 to 5/1/2024 is 34, and
            ' one day earlier it is 33.
            Assert.Equal("34 years", participant.AgeForAdult(#5/1/1990#, #5/1/2024#))
            Assert.Equal("33 years", participant.AgeForAdult(#5/1/1990#, #4/30/2024#))
            ' AgeForInfant and AgeForChild take only the birth date and measure to today. Infants
            ' get months and days, and children get years and months, with "year" singular for 1.
            Assert.Equal("0 months 5 days", participant.AgeForInfant(Date.Today.AddDays(-5)))
            Assert.Equal("1 year 0 months", participant.AgeForChild(Date.Today.AddYears(-1)))
        End Sub

        <Fact>
        Public Sub CurrentCategoryIsTheLatestAlreadyInForce()
            Dim participant As cParticipant = NewParticipant(Date.Today.AddMonths(-14))
            ' Codes are stored padded ("I   ") but CurrentParticipantTypeCd comes back trimmed.
            ' The P row takes effect in three days, so it is not yet in force, and C, in force for
            ' two months, is current.
            ParticipantType(participant, "I   ", DateTimeOffset.Now.AddMonths(-14))
            ParticipantType(participant, "C   ", DateTimeOffset.Now.AddMonths(-2))
            ParticipantType(participant, "P   ", DateTimeOffset.Now.AddDays(3))

            Assert.Equal("C", participant.CurrentParticipantTypeCd)
            Assert.True(participant.IsChild)
            Assert.Equal("Child", participant.Category)
            Assert.Equal("I", participant.GetLatestParticipantType(Date.Today.AddMonths(-6)).Category)
            Assert.Null(participant.GetLatestParticipantType(Date.Today.AddMonths(-15)))
        End Sub

        <Fact>
        Public Sub CertificationCategoryIsTheCategoryWhenTheCoveringCertificationBegan()
            Dim participant As cParticipant = NewParticipant(Date.Today.AddMonths(-14))
            ParticipantType(participant, "I", DateTimeOffset.Now.AddMonths(-14))
            ParticipantType(participant, "C", DateTimeOffset.Now.AddMonths(-2))
            Dim application As New cApplication(True)
            participant.cApplicationList.Add(application)
            Dim certification As New cCertification()
            ' The certification runs from 13 to 1 month ago. Its category is the type in force at
            ' its start (I, from 14 months), not at the date asked, so 3 months ago reads Infant
            ' even though C applied then.
            certification.StartDt = DateTimeOffset.Now.AddMonths(-13)
            certification.CertificationEndDt = DateTimeOffset.Now.AddMonths(-1)
            application.cCertificationList.Add(certification)

            Assert.Equal("Infant", participant.DisplayCertificationCategory(Date.Today.AddMonths(-3)))
            ' Today falls after CertificationEndDt, so no certification covers it and the result
            ' is an empty string.
            Assert.Equal(String.Empty, participant.DisplayCertificationCategory(Date.Today))
        End Sub

        <Fact>
        Public Sub DisqualificationLooksAtTheNewestSavedStatus()
            Dim participant As cParticipant = NewParticipant(Date.Today.AddYears(-25))
            Dim earlier As New cApplication(False)
            participant.cApplicationList.Add(earlier)
            ' The earlier application and its D status are built with False, and the reapplication
            ' and its P status with True. MostRecentParticipantStatus returns the P one, yet
            ' IsDisqualifiedStatus still reads the D status recorded a month ago.
            Dim disqualified As New cParticipantStatus(False, earlier.ID)
            disqualified.WICStatusCd = "D   "
            disqualified.RecordedDt = DateTimeOffset.Now.AddMonths(-1)
            earlier.cParticipantStatusList.Add(disqualified)
            Dim reapplication As New cApplication(True)
            participant.cApplicationList.Add(reapplication)
            Dim pending As New cParticipantStatus(True, reapplication.ID)
            pending.WICStatusCd = "P   "
            reapplication.cParticipantStatusList.Add(pending)

            Assert.Same(pending, participant.MostRecentParticipantStatus)
            Assert.False(participant.IsActiveStatus)
            Assert.True(participant.IsDisqualifiedStatus)
        End Sub

        <Fact>
        Public Sub VocCertificationsFollowTheirApplicationOnceLinked()
            Dim family As New cBenefitFamily(True)
            Dim member As cFamilyMember = AddMember(family, "Luz", "Ruiz", Date.Today.AddYears(-1))
            ' This participant comes from the parameterless constructor and is only added to the
            ' member's list.
            Dim participant As New cParticipant()
            member.cParticipantList.Add(participant)
            Dim application As New cApplication(True)
            application.ApplicationTypeCd = "VOC "
            Dim certification As New cCertification()
            application.cCertificationList.Add(certification)
            participant.cApplicationList.Add(application)

            ' Before LinkChildren, the certification does not see its application's "VOC " type
            ' and the participant does not see its member's names. After linking, both do.
            Assert.False(certification.IsVOC)
            Assert.Equal(String.Empty, participant.FullNameFirstNameFirst)
            family.LinkChildren()
            Assert.True(certification.IsVOC)
            Assert.Equal("Luz Ruiz", participant.FullNameFirstNameFirst)
            Assert.True(participant.IsVOCApplicationType)
        End Sub

    End Class

End Namespace
