Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace Entities

    Public Class BenefitFamilyTests

        <Fact>
        Public Sub EndorserIncomeFamilyMatchesTheFirstFortyCharactersOfTheName()
            Dim family As New cBenefitFamily(True)
            Dim endorser As cFamilyMember = AddMember(family, "Maximiliana Guadalupe", "Fernandez-Castellanos", Nothing)
            ' An open ENDR approval makes this member the family's Endorser.
            Approval(endorser, "ENDR", DateTimeOffset.Now.AddYears(-1), Nothing)
            ' An ended income family with the full name is added first, and it must be passed
            ' over.
            IncomeFamily(family, endorser.FullNameFirstNameFirst, 0, True)
            ' The open one holds only the first 40 characters of the 43-character name, so the
            ' match compares that prefix.
            Dim open As cIncomeFamily = IncomeFamily(family, endorser.FullNameFirstNameFirst.Substring(0, 40), 0, False)

            Assert.True(endorser.FullNameFirstNameFirst.Length > 40)
            Assert.Same(endorser, family.Endorser)
            Assert.Same(open, family.CurrentEndorserIncomeFamily)
        End Sub

        <Fact>
        Public Sub EndorserIncomeFamilyFallsBackToTheEconomicUnitNumber()
            Dim family As New cBenefitFamily(True)
            Dim endorser As cFamilyMember = AddMember(family, "Ana", "Ruiz", Nothing)
            endorser.ParentGuardianIn = True
            endorser.FFMemberID = 77
            ' "Household" matches no name, so only EconomicUnitNr 77, equal to the member's
            ' FFMemberID, can link it.
            Dim byUnit As cIncomeFamily = IncomeFamily(family, "Household", 77, False)

            Assert.Same(byUnit, family.CurrentEndorserIncomeFamily)
        End Sub

        <Fact>
        Public Sub CurrentParticipantsTakeEachMembersFirstRecordAndLinkIt()
            Dim family As New cBenefitFamily(True)
            Dim mother As cFamilyMember = AddMember(family, "Ana", "Ruiz", Nothing)
            AddMember(family, "Juan", "Ruiz", Nothing)
            Dim current As New cParticipant()
            ' Ana has two participant records and only the first in her list counts as current;
            ' Juan has none and adds nothing.
            mother.cParticipantList.Add(current)
            mother.cParticipantList.Add(New cParticipant())

            ' Reading CurrentParticipants also links each record to its member, which gives it the
            ' member's full name.
            Dim participants As ClientList(Of cParticipant) = family.CurrentParticipants

            Assert.Equal(1, participants.Count)
            Assert.Same(current, participants(0))
            Assert.Equal("Ana Ruiz", current.FullNameFirstNameFirst)
            ' AllParticipants counts every record, both of Ana's.
            Assert.Equal(2, family.AllParticipants.Count)
        End Sub

        <Fact>
        Public Sub OriginalValuesAreTakenDownThroughTheChildLists()
            Dim dataset As New cBenefitFamilyDatasetEntity()
            Dim family As New cBenefitFamily(True)
            dataset.cBenefitFamilyList.Add(family)
            Dim member As cFamilyMember = AddMember(family, "Ana", "Ruiz", Nothing)
            ' One record at each level from family down to termination shows
            ' AcceptOriginalValuesOfAll reaching the deepest child list.
            Dim participant As New cParticipant(True, member)
            member.cParticipantList.Add(participant)
            Dim application As New cApplication(True)
            participant.cApplicationList.Add(application)
            Dim certification As New cCertification()
            application.cCertificationList.Add(certification)
            Dim termination As New cCertificationTermination()
            termination.CertTermReasonCd = "MOVE"
            certification.cCertificationTerminationList.Add(termination)

            dataset.AcceptOriginalValuesOfAll()
            ' The change after the accept shows the original value stayed MOVE.
            termination.CertTermReasonCd = "DECD"

            Assert.Equal("MOVE", termination.OriginalCertTermReasonCd)
        End Sub

    End Class

End Namespace
