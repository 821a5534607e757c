Imports TALMEBEX.ClinicServicesDataModule
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.ClinicServicesDataModule.Interface.Enumerations

Namespace DataModule

    Public Class ClinicServicesDataModuleServiceTests

        <Fact>
        Public Sub LoadingLinksTheFamilyAndChoosingAMemberChoosesItsFirstParticipant()
            Dim data As New DataModuleTestFamily
            ' Loading selects no member, so there is no current member until one is chosen.
            Dim service As ClinicServicesDataModuleService = data.LoadedService()

            Assert.Null(service.CurrentFamilyMember)
            ' Loading links each participant back to its member and records original values, so
            ' Rosa's FirstName is already in OriginalValues.
            Assert.Same(data.Mother, data.MotherParticipant.FamilyMember)
            Assert.Equal("Rosa", data.Mother.OriginalValues("FirstName"))
            ' The current clinic ID is the loaded family's Cln_ID.
            Assert.Equal(data.Family.Cln_ID, service.CurrentFamilyClinicID)

            ' Index 0 is Rosa, the first member DataModuleTestFamily adds; choosing her makes her
            ' participant record current.
            service.SelectFamilyMember(0)
            Assert.Same(data.Mother, service.CurrentFamilyMember)
            Assert.Same(data.MotherParticipant, service.CurrentParticipant)

            ' Luis has no participant records, so setting him directly leaves no current
            ' participant.
            service.CurrentFamilyMember = data.Other
            Assert.Null(service.CurrentParticipant)
            ' The family has three members, at indexes 0 to 2, so index 3 is out of range.
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() service.SelectFamilyMember(3))
        End Sub

        <Fact>
        Public Sub ADatasetWithoutAFamilyIsNotLoaded()
            ' Built directly so the rejected load leaves a service whose state can be checked;
            ' NoSystemParameters and SignedOnStaff fill the constructor's dependencies.
            Dim service As New ClinicServicesDataModuleService(New NoSystemParameters(), New SignedOnStaff())

            ' An empty dataset has nothing in cBenefitFamilyList, so LoadFamily rejects it and the
            ' clinic ID stays Guid.Empty.
            Assert.Throws(Of ArgumentException)(Sub() service.LoadFamily(New cBenefitFamilyDatasetEntity))
            Assert.Equal(Guid.Empty, service.CurrentFamilyClinicID)
        End Sub

        <Fact>
        Public Sub TheCarePlanPrintNamesTheCurrentParticipantAndTheFamily()
            Dim data As New DataModuleTestFamily
            Dim service As ClinicServicesDataModuleService = data.LoadedService()

            ' With no member chosen the print still comes back, with an empty ID and header rather
            ' than Nothing.
            Dim none As CarePlanParticipantPrint = service.CurrentCarePlanParticipantPrint
            Assert.Equal(Guid.Empty, none.ParticipantID)
            Assert.Equal(String.Empty, none.LeftHeader)

            service.SelectFamilyMember(0)
            Dim print As CarePlanParticipantPrint = service.CurrentCarePlanParticipantPrint
            Assert.Equal(data.MotherParticipant.ID, print.ParticipantID)
            ' The left header joins Rosa's full name with her FFMemberID 501; the right one has
            ' FFFamilyID 100234 and the head of household label from the system parameters.
            Assert.Equal("Participant: Rosa Lopez (ID 501)", print.LeftHeader)
            Assert.Equal("Family ID: 100234, Parent/Guardian: Rosa Lopez", print.RightHeader)
            Assert.Equal(Date.Today, print.CurrentDate)
        End Sub

        <Fact>
        Public Sub TheHeadOfHouseholdLabelIsEndorserWhenTheStateSetNone()
            Dim data As New DataModuleTestFamily
            ' NoSystemParameters gives Nothing for every name, so the label falls back to
            ' Endorser, while the reference parameters give Parent/Guardian.
            Dim unset As New ClinicServicesDataModuleService(New NoSystemParameters(), New SignedOnStaff())

            Assert.Equal("Parent/Guardian", data.LoadedService().HeadOfHouseholdLabel)
            Assert.Equal("Endorser", unset.HeadOfHouseholdLabel)
        End Sub

        <Fact>
        Public Sub ANewInfantParticipantTakesItsMotherAndExpectedBirthDateFromHerPregnancy()
            Dim data As New DataModuleTestFamily
            Dim service As ClinicServicesDataModuleService = data.LoadedService()
            ' New participants for Ana and Luis are added to their members before
            ' InitializeParticipant runs, as on a new enrollment.
            Dim infant As New cParticipant(True, data.Infant)
            data.Infant.cParticipantList.Add(infant)
            Dim adult As New cParticipant(True, data.Other)
            data.Other.cParticipantList.Add(adult)

            service.InitializeParticipant(infant, data.Infant)
            service.InitializeParticipant(adult, data.Other)

            ' Ana is in the pregnancy's cInfantBornList, so she takes Rosa's participant ID,
            ' Rosa's full name and the pregnancy's expected delivery date.
            Assert.Equal(data.MotherParticipant.ID, infant.MomPart_ID)
            Assert.Equal("Rosa Lopez", infant.MomFullName)
            Assert.Equal(New Date?(DataModuleTestFamily.ExpectedDelivery), infant.ExpectedBirthDtDate)
            ' Taken as the original value, so only a change made on the enrollment counts.
            Assert.Equal(CObj(infant.ExpectedBirthDt), infant.OriginalValues("ExpectedBirthDt"))
            ' SignedOnStaff gives StaffName only for its own staff ID, so this shows the signed-on
            ' user is recorded on the new record.
            Assert.Equal(DataModuleTestFamily.StaffName, infant.ModifiedUserName)
            ' Luis is in no infant-born list, so his participant gets no mother and no expected
            ' birth date.
            Assert.Null(adult.MomPart_ID)
            Assert.Null(adult.ExpectedBirthDt)
        End Sub

        <Fact>
        Public Sub ABirthFourWeeksBeforeTheMothersExpectedDeliveryIsPremature()
            Dim data As New DataModuleTestFamily
            Dim birthMeasure As cAnthro = Nothing
            ' birthMeasure comes back ByRef as the same birth measurement the new infant
            ' participant holds.
            Dim infant As cParticipant = data.InfantParticipantWithBirthMeasure(birthMeasure)
            Dim service As ClinicServicesDataModuleService = data.LoadedService()

            ' No expected birth date on the infant: the mother's pregnancy gives 36 0/7 weeks.
            service.DeterminePremature(infant)
            ' Gestation is 40 weeks less the days from birth to the expected date: 28 days gives
            ' 36 0/7, which is under 37 weeks and so premature.
            Assert.Equal(True, birthMeasure.PrematureIn)

            ' One week before the expected date is 39 0/7 weeks.
            infant.ExpectedBirthDtDate = DataModuleTestFamily.InfantBorn.AddDays(7)
            service.DeterminePremature(infant)
            Assert.Equal(False, birthMeasure.PrematureIn)
        End Sub

        <Fact>
        Public Sub ARewrittenGestationDecidesBeforeTheDates()
            Dim data As New DataModuleTestFamily
            Dim birthMeasure As cAnthro = Nothing
            Dim infant As cParticipant = data.InfantParticipantWithBirthMeasure(birthMeasure)
            Dim service As ClinicServicesDataModuleService = data.LoadedService()

            ' The dates would give 36 0/7 weeks.
            birthMeasure.WeeksGestationNr = 37.0D
            ' With the measurement passed in, a recorded WeeksGestationNr decides over the dates:
            ' 37.0 is not premature although the dates give 36.
            service.DeterminePremature(infant, birthMeasure)
            Assert.Equal(False, birthMeasure.PrematureIn)

            birthMeasure.WeeksGestationNr = 36.6D
            service.DeterminePremature(infant, birthMeasure)
            ' 36.6 is under 37, so this time the measurement is premature.
            Assert.Equal(True, birthMeasure.PrematureIn)

            ' Neither a gestation nor an expected date: prematurity is unknown.
            Dim unknown As New cAnthro
            ' Luis has no pregnancy link and the new measurement has no gestation, so PrematureIn
            ' stays Nothing rather than False.
            service.DeterminePremature(New cParticipant(True, data.Other), unknown)
            Assert.Null(unknown.PrematureIn)
        End Sub

        <Fact>
        Public Sub AnIneligibleMembersNewParticipantIsTakenOff()
            Dim data As New DataModuleTestFamily
            Dim service As ClinicServicesDataModuleService = data.LoadedService()
            service.CurrentFamilyMember = data.Other
            Dim participant As New cParticipant(True, data.Other)
            data.Other.cParticipantList.Add(participant)
            service.CurrentParticipant = participant
            ' Luis with a new participant and a current-benefit check type is the state
            ' CheckMemberEligibility acts on.
            service.CurrentEligibilityCheckType = EligibilityCheckType.CurrentBenefitParticipant

            ' No answer from the check: nothing changes.
            Assert.False(service.CheckMemberEligibility(data.Other))
            Assert.Same(participant, service.CurrentParticipant)

            ' A False answer takes the new participant off Luis, clears the current participant
            ' and resets the check type to None.
            service.EligibilityCheckIsEligible = False
            Assert.False(service.CheckMemberEligibility(data.Other))
            Assert.Empty(data.Other.cParticipantList)
            Assert.Null(service.CurrentParticipant)
            Assert.Equal(EligibilityCheckType.None, service.CurrentEligibilityCheckType)
        End Sub

    End Class

End Namespace
