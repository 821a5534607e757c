Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule

Namespace Jobs.Wizard

    ''' <summary>
    ''' "Build Participant": the participant wizard from the new member to the enrollment.
    ''' </summary>
    Public Class WizardTests

        <Fact>
        Public Sub BuildParticipantWritesTheNewParticipantBack()
            ' Each Expect call below queues a handler for the next dialog, in the order the wizard
            ' is expected to show them; Publish then runs the wizard, which is why every
            ' expectation is set up first.
            Dim run As New ProgramRun()
            WizardSteps.ExpectNewMember("Mateo", "Reyes", Date.Today.AddYears(-3))
            ' The "M" passed here matches the SexCd read back at the end, as "F" does for the
            ' adult in the Back test.
            WizardSteps.ExpectSearchAndNext("M")
            ' Next is clicked without picking a category, yet the category is expected to come out
            ' as "C".
            Dialogs.Expect(Of ParticipantCategory)(Sub(view) Dialogs.Click(view, "btnNext"))
            Dialogs.Expect(Of PopUpModule.Application)(Sub(view) Dialogs.Click(view, "btnNext"))
            WizardSteps.ExpectEnrollmentFinish()

            run.Publish("Build Participant")

            ' Last() relies on the new member being appended to the end of the family's member
            ' list.
            Dim member As cFamilyMember = run.Data.BenefitFamily.cFamilyMemberList.Last()
            Assert.Equal("Mateo", member.FirstName)
            ' Assert.Single returns the one element and fails on zero or on duplicates, so a
            ' wizard that created two participants fails here.
            Dim participant As cParticipant = Assert.Single(member.cParticipantList)
            Assert.Equal("C", participant.cParticipantTypeList.Single().Category)
            Dim application As cApplication = Assert.Single(participant.cApplicationList)
            ' Trim drops any trailing padding on the stored code before comparing it with the bare
            ' letter.
            Assert.Equal("P", application.cParticipantStatusList.Single().WICStatusCd.Trim())
            Assert.Single(participant.cParticipantBenefitRestrictionList)
            Assert.Equal(run.Data.BenefitFamily.CurrentEndorserIncomeFamily.ID, participant.cParticipantIncFamilyList.Single().IncF_ID)
            Assert.Equal("05", participant.cParticipantRaceList.Single().RaceCd)
            Assert.Equal("M", participant.SexCd.Trim())
            Assert.False(participant.HispanicIn.Value)
        End Sub

        ''' <summary>
        ''' Each Back returns to the dialog before: Enrollment to Application, Application to
        ''' Category (its new application taken off), Category to the search, the search to the
        ''' member (its new participant taken off).
        ''' </summary>
        <Fact>
        Public Sub EveryBackReturnsToTheStepBefore()
            Dim run As New ProgramRun()
            ' A Func, not a stored list, so every handler re-reads the current member's
            ' participants at the moment its dialog is open.
            Dim participants As Func(Of List(Of cParticipant)) = Function() run.Data.BenefitFamily.cFamilyMemberList.Last().cParticipantList
            WizardSteps.ExpectNewMember("Ana", "Reyes", Date.Today.AddYears(-25))
            Dialogs.Expect(Of DualParticipantSearch)(Sub(view) Dialogs.Click(view, "btnBack"))
            Dialogs.Expect(Of NewMember)( _
                Sub(view)
                    ' Back from the search must remove the participant that the member step
                    ' created.
                    Assert.Empty(participants())
                    Dialogs.Click(view, "btnMakeParticipant")
                End Sub)
            WizardSteps.ExpectSearchAndNext("F")
            ' Back from Category goes to the search, so the search step is queued again.
            Dialogs.Expect(Of ParticipantCategory)(Sub(view) Dialogs.Click(view, "btnBack"))
            WizardSteps.ExpectSearchAndNext("F")
            Dialogs.Expect(Of ParticipantCategory)( _
                Sub(view)
                    WizardSteps.Pick(view, "cboCategory", "P")
                    Dialogs.Click(view, "btnNext")
                End Sub)
            Dialogs.Expect(Of PopUpModule.Application)( _
                Sub(view)
                    ' Moving forward from Category has added exactly one application.
                    Assert.Single(participants()(0).cApplicationList)
                    Dialogs.Click(view, "btnBack")
                End Sub)
            Dialogs.Expect(Of ParticipantCategory)( _
                Sub(view)
                    ' Back from Application removed it again, so the next Next creates a fresh
                    ' one.
                    Assert.Empty(participants()(0).cApplicationList)
                    Dialogs.Click(view, "btnNext")
                End Sub)
            Dialogs.Expect(Of PopUpModule.Application)(Sub(view) Dialogs.Click(view, "btnNext"))
            Dialogs.Expect(Of Enrollment)(Sub(view) Dialogs.Click(view, "btnBack"))
            Dialogs.Expect(Of PopUpModule.Application)(Sub(view) Dialogs.Click(view, "btnNext"))
            WizardSteps.ExpectEnrollmentFinish()

            run.Publish("Build Participant")

            ' After all the round trips there is still one participant with one application, so
            ' nothing was left behind.
            Dim participant As cParticipant = Assert.Single(participants())
            Assert.Equal("P", participant.cParticipantTypeList.Single().Category)
            Assert.Single(participant.cApplicationList)
        End Sub

    End Class

End Namespace
