Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule

Namespace Jobs.Wizard

    ''' <summary>
    ''' "Enrollment": the participant's sex, ethnicity, race, mother, expected birth and foster
    ''' care. Daniel (member 1) is an infant, Camila (member 2) a child of two.
    ''' </summary>
    Public Class EnrollmentTests

        Private Shared Function Code(ByVal view As Control) As String
            Return Dialogs.Status(view).Split(" "c)(0)
        End Function

        Private Shared Function Issuance(ByVal firstUsed As Date) As cParticipantEBTIssuance
            Return New cParticipantEBTIssuance With {.ID = Guid.NewGuid(), .FirstUseDtDate = firstUsed}
        End Function

        <Fact>
        Public Sub EnrollsWithTheAnswersGiven()
            Dim run As New ProgramRun(1)
            Dim daniel As cParticipant = run.Data.CurrentParticipant
            Dim expected As Date = daniel.BirthDtDate.Value.AddDays(20)
            Dialogs.Expect(Of Enrollment)( _
                Sub(view)
                    WizardSteps.Pick(view, "cboHispanic", "N")
                    WizardSteps.Tick(view, "chkBlack")
                    Dialogs.TypeText(view, "dtexpectedDOB", expected.ToString("MM/dd/yyyy"))
                    Dialogs.Click(view, "btnFinish")
                End Sub)

            run.Publish("Enrollment")

            Assert.False(daniel.HispanicIn.Value)
            Assert.Equal({"03", "05"}, daniel.cParticipantRaceList.Select(Function(race) race.RaceCd).OrderBy(Function(race) race).ToArray())
            Assert.Equal(expected, daniel.ExpectedBirthDtDate.Value)
        End Sub

        <Fact>
        Public Sub AsksForSexHispanicAndRaceInTurn()
            Dim run As New ProgramRun(2)
            Dim camila As cParticipant = run.Data.CurrentParticipant
            camila.SexCd = Nothing
            camila.HispanicIn = Nothing
            camila.cParticipantRaceList.Clear()
            Dim shown As New List(Of String)
            Dialogs.Expect(Of Enrollment)( _
                Sub(view)
                    shown.Add(Dialogs.Status(view))
                    WizardSteps.Pick(view, "cboSex", "F")
                    shown.Add(Dialogs.Status(view))
                    WizardSteps.Pick(view, "cboHispanic", "Y")
                    shown.Add(Dialogs.Status(view))
                    Assert.False(WizardSteps.IsEnabled(view, "btnFinish"))
                    WizardSteps.Tick(view, "chkAsian")
                    shown.Add(Dialogs.Status(view))
                    Dialogs.Click(view, "btnFinish")
                End Sub)

            run.Publish("Enrollment")

            Assert.Equal({"9001 Sex is required.", "9001 Hispanic/Latino is required.", "9001 Race is required.", ""}, shown)
            Assert.Equal("02", camila.cParticipantRaceList.Single().RaceCd)
        End Sub

        ''' <summary>
        ''' An infant needs its mother, and its expected birth date may lie at most 56 days before
        ''' its birth (10052) and 140 days after it (10053).
        ''' </summary>
        <Fact>
        Public Sub AnInfantNeedsItsMotherAndAnExpectedBirthNearItsBirth()
            Dim run As New ProgramRun(1)
            Dim daniel As cParticipant = run.Data.CurrentParticipant
            Dim lucia As cParticipant = run.Data.BenefitFamily.cFamilyMemberList(3).cParticipantList(0)
            Dim born As Date = daniel.BirthDtDate.Value
            daniel.MomPart_ID = Nothing
            Dim shown As New List(Of String)
            Dialogs.Expect(Of Enrollment)( _
                Sub(view)
                    shown.Add(Dialogs.Status(view))
                    WizardSteps.Pick(view, "cboMother", lucia.ID)
                    For Each expected As Date In {born.AddDays(-57), born.AddDays(141), born.AddDays(-56)}
                        Dialogs.TypeText(view, "dtexpectedDOB", expected.ToString("MM/dd/yyyy"))
                        shown.Add(Code(view))
                    Next
                    Dialogs.Click(view, "btnFinish")
                End Sub)

            run.Publish("Enrollment")

            Assert.Equal({"9001 Mother is required.", "10052", "10053", ""}, shown)
            Assert.Equal(lucia.ID, daniel.MomPart_ID.Value)
        End Sub

        ''' <summary>
        ''' A foster child needs a foster care date and is moved to an income family of its own;
        ''' no longer a foster child, that family ends and the child is back in the endorser's;
        ''' made a foster child again, the same family is open again. The issuance first used this
        ''' month leaves each time she is made a foster child and comes back when she is not; one
        ''' issued later leaves when she is then no longer a foster child, the only removal her
        ''' foster family records.
        ''' </summary>
        <Fact>
        Public Sub FosterCareOnOffAndOnAgain()
            Dim run As New ProgramRun(2)
            Dim camila As cParticipant = run.Data.CurrentParticipant
            camila.cParticipantEBTIssuanceList.AddRange({Issuance(Date.Today), Issuance(Date.Today.AddMonths(-1))})
            Dim endorserFamily As cIncomeFamily = run.Data.BenefitFamily.CurrentEndorserIncomeFamily
            Dim fosterFamily As cIncomeFamily = Nothing
            Dim entered As String = Date.Today.AddDays(-10).ToString("MM/dd/yyyy")
            Dialogs.Expect(Of Enrollment)( _
                Sub(view)
                    Dialogs.Click(view, "btnMakeFoster")
                    Assert.StartsWith("9001 Entered Foster Care Date", Dialogs.Status(view))
                    Assert.False(WizardSteps.IsEnabled(view, "btnFinish"))
                    Dialogs.TypeText(view, "dtmEnteredFoster", entered)
                    Assert.Equal("", Dialogs.Status(view))
                    fosterFamily = run.Data.BenefitFamily.cIncomeFamilyList.Single(Function(family) family.Description = "Camila Reyes")
                    Assert.Equal(fosterFamily.ID, camila.cParticipantIncFamilyList(0).IncF_ID)
                    Dialogs.Click(view, "btnNotFoster")
                    Assert.True(fosterFamily.EndDt.HasValue)
                    Assert.Equal(endorserFamily.ID, camila.cParticipantIncFamilyList(0).IncF_ID)
                    Assert.Empty(camila.cParticipantEBTIssuanceDeletedList)
                    Dialogs.Click(view, "btnMakeFoster")
                    Dialogs.TypeText(view, "dtmEnteredFoster", entered)
                    Dialogs.Click(view, "btnFinish")
                End Sub)

            run.Publish("Enrollment")

            Assert.True(camila.FosterChildIn)
            Assert.Equal(Date.Today.AddDays(-10), camila.FosterChildDt.Value.Date)
            Assert.Same(fosterFamily, run.Data.BenefitFamily.cIncomeFamilyList.Single(Function(family) family.Description = "Camila Reyes"))
            Assert.False(fosterFamily.EndDt.HasValue OrElse fosterFamily.EndDtDate.HasValue OrElse fosterFamily.EndDtAsSaved.HasValue)
            Assert.Equal(fosterFamily.ID, camila.cParticipantIncFamilyList(0).IncF_ID)

            Dim later As cParticipantEBTIssuance = Issuance(Date.Today)
            camila.cParticipantEBTIssuanceList.Add(later)
            Dialogs.Expect(Of Enrollment)( _
                Sub(view)
                    Dialogs.Click(view, "btnNotFoster")
                    Dialogs.Click(view, "btnFinish")
                End Sub)

            run.Publish("Enrollment")

            Assert.Equal({later.ID}, fosterFamily.cEUIssuanceRemovedList.Select(Function(removed) removed.PEIID).ToArray())
        End Sub

        ''' <summary>
        ''' With no endorser income family, and a foster income family under another name (keyed by
        ''' the member), foster care goes on and off, or off and on; the issuance first used this
        ''' month leaves and comes back.
        ''' </summary>
        <Theory>
        <InlineData(False)>
        <InlineData(True)>
        Public Sub FosterCareWithoutEndorserFamilyAndAFosterFamilyOfAnotherName(ByVal startsAsFoster As Boolean)
            Dim run As New ProgramRun(2)
            Dim family As cBenefitFamily = run.Data.BenefitFamily
            Dim camila As cParticipant = run.Data.CurrentParticipant
            Dim recent As cParticipantEBTIssuance = Issuance(Date.Today)
            family.cIncomeFamilyList.Remove(family.CurrentEndorserIncomeFamily)
            family.cIncomeFamilyList.Add(New cIncomeFamily(family.ID) With {.Description = "Camila Lopez", .EconomicUnitNr = camila.FamilyMember.FFMemberID})
            camila.FosterChildIn = startsAsFoster
            camila.cParticipantEBTIssuanceList.AddRange({recent, Issuance(Date.Today.AddMonths(-1))})
            Dialogs.Expect(Of Enrollment)( _
                Sub(view)
                    Dialogs.Click(view, If(startsAsFoster, "btnNotFoster", "btnMakeFoster"))
                    Assert.DoesNotContain(recent, camila.cParticipantEBTIssuanceList)
                    Dialogs.Click(view, If(startsAsFoster, "btnMakeFoster", "btnNotFoster"))
                    If startsAsFoster Then
                        Dialogs.TypeText(view, "dtmEnteredFoster", Date.Today.ToString("MM/dd/yyyy"))
                    End If
                    Dialogs.Click(view, "btnFinish")
                End Sub)

            run.Publish("Enrollment")

            Assert.Contains(recent, camila.cParticipantEBTIssuanceList)
            Assert.Empty(camila.cParticipantEBTIssuanceDeletedList)
        End Sub

    End Class

End Namespace
