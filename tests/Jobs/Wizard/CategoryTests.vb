Imports System.Reflection
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule
Imports TALMEBEX.PopUpModule.BusinessEntities
Imports TALMEBEX.PopUpModule.Services

Namespace Jobs.Wizard

    ''' <summary>
    ''' "Particpant Category": the participant's category, offered by age.
    ''' </summary>
    Public Class CategoryTests

        ''' <summary>
        ''' Reads the combo's items as codes, in list order, trimmed so they compare with single
        ''' letters.
        ''' </summary>
        Private Shared Function Offered(ByVal view As ParticipantCategory) As String()
            Dim combo As ComboBox = Dialogs.Find(Of ComboBox)(view, "cboCategory")
            Return combo.Items.Cast(Of CodeController.Interface.BusinessEntities.cCode)().Select(Function(code) code.AssignedCd.Trim()).ToArray()
        End Function

        <Fact>
        Public Sub AssignsTheChosenCategory()
            ' Member 3, a woman, so category "N" is among those offered.
            Dim run As New ProgramRun(3)
            Dialogs.Expect(Of ParticipantCategory)( _
                Sub(view)
                    ' Pick sets the value and raises the commit and validation events that leaving
                    ' the list would raise.
                    WizardSteps.Pick(view, "cboCategory", "N")
                    Dialogs.Click(view, "btnNext")
                End Sub)

            run.Publish("Particpant Category")

            Assert.Equal("N", run.Data.CurrentFamilyMember.cParticipantList(0).cParticipantTypeList(0).Category)
            ' Once a category is assigned, the wizard goes on to creating the application.
            Assert.Equal(ParticipantWizrdFlowAction.CreateApplication, run.Root.Services.Get(Of IBuildParticipantService)(True).ParticipantWizardFlowActionResult)
        End Sub

        ''' <summary>
        ''' Miscarriage is locked until a woman's category is chosen, then takes a click.
        ''' </summary>
        <Fact>
        Public Sub TakesAMiscarriageOnceTheCategoryIsChosen()
            ' Category "N" is picked first because the miscarriage box stays locked until a
            ' woman's category is chosen.
            Dim run As New ProgramRun(4)
            Dialogs.Expect(Of ParticipantCategory)( _
                Sub(view)
                    WizardSteps.Pick(view, "cboCategory", "N")
                    ' A mouse click goes through the user's path; Tick would set Checked directly.
                    Dialogs.MouseClick(Dialogs.Find(Of Control)(view, "chkMiscarriage"))
                    Dialogs.MouseClick(Dialogs.Find(Of Control)(view, "btnNext"))
                End Sub)

            run.Publish("Particpant Category")

            Assert.True(run.Data.CurrentFamilyMember.cParticipantList(0).MiscarriageIn)
        End Sub

        ''' <summary>
        ''' Daniel is an infant, Camila a child, Elena a woman.
        ''' </summary>
        <Fact>
        Public Sub OffersTheCategoriesOfTheParticipantsAge()
            ' Keys are member indexes (1 Daniel, 2 Camila, 0 Elena); values are the codes
            ' expected, in the combo's order.
            For Each expected As KeyValuePair(Of Integer, String()) In New Dictionary(Of Integer, String()) From {{1, {"I"}}, {2, {"C"}}, {0, {"B", "N", "P"}}}
                ' Each member gets a run of its own.
                Dim run As New ProgramRun(expected.Key)
                ' Stays Nothing if the dialog never opens, which makes the assertion below fail.
                Dim shown As String() = Nothing
                Dialogs.Expect(Of ParticipantCategory)( _
                    Sub(view)
                        shown = Offered(view)
                        Dialogs.Click(view, "btnNext")
                    End Sub)
                run.Publish("Particpant Category")
                Assert.Equal(expected.Value, shown)
            Next
        End Sub

        ''' <summary>
        ''' An infant's category record that says child (one kept from before its birth date was
        ''' corrected) is refused with 9033, and Next is off.
        ''' </summary>
        <Fact>
        Public Sub RefusesACategoryThatDoesNotFitTheAge()
            Dim run As New ProgramRun(1)
            Dialogs.Expect(Of ParticipantCategory)( _
                Sub(view)
                    ' The presenter is a private field of the view, read by reflection so Validate
                    ' can be called on a record the combo itself would not produce.
                    Dim presenter As ParticipantCategoryPresenter = CType(GetType(ParticipantCategory).GetField("_presenter", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(view), ParticipantCategoryPresenter)
                    Dim category As cParticipantType = run.Data.CurrentParticipant.cParticipantTypeList(0)
                    ' Gives the infant's category record the child code.
                    category.ParticipantTypeCD = "C"
                    Assert.False(presenter.Validate(category))
                    Assert.StartsWith("9033 ", Dialogs.Status(view))
                    Assert.False(WizardSteps.IsEnabled(view, "btnNext"))
                    ' With the infant code back, the same record validates.
                    category.ParticipantTypeCD = "I"
                    Assert.True(presenter.Validate(category))
                    Dialogs.Click(view, "btnBack")
                End Sub)

            run.Publish("Particpant Category")
        End Sub

        ''' <summary>
        ''' With the waiting list's check shown, Check Eligibility takes the eligibility step: it
        ''' publishes CheckIncomeEligibilityPopup and, no one acting on it, goes on to Application.
        ''' </summary>
        <Fact>
        Public Sub CheckEligibilityGoesOnToApplicationWhenNoOneActs()
            ' No member is chosen: the wizard starts from the new member step.
            Dim run As New ProgramRun()
            ' Replaces only this parameter, before the wizard reads it.
            WizardSteps.SetParameter(run, "ClinicServices.WaitingList.DisplayCheckEligPartCat", "YES", Nothing)
            ' Added to the run's items so its event subscription is wired; it counts publications
            ' and does nothing else.
            Dim listener As EligibilityListener = run.Root.Items.AddNew(Of EligibilityListener)()
            ' The expectations follow the order in which the dialogs open: new member, search,
            ' category, application, enrollment.
            WizardSteps.ExpectNewMember("Ana", "Reyes", Date.Today.AddYears(-25))
            WizardSteps.ExpectSearchAndNext("F")
            Dialogs.Expect(Of ParticipantCategory)( _
                Sub(view)
                    ' With the check shown Next is hidden, so Check Eligibility is the only way
                    ' on.
                    Assert.False(Dialogs.Find(Of Button)(view, "btnNext").Visible)
                    WizardSteps.Pick(view, "cboCategory", "P")
                    Dialogs.Click(view, "btnCheckEligibilty")
                End Sub)
            Dialogs.Expect(Of PopUpModule.Application)(Sub(view) Dialogs.Click(view, "btnNext"))
            WizardSteps.ExpectEnrollmentFinish()

            run.Publish("Build Participant")

            ' The check was published exactly once.
            Assert.Equal(1, listener.Heard)
            ' The new member is the list's last, with one application created.
            Assert.Single(run.Data.BenefitFamily.cFamilyMemberList.Last().cParticipantList(0).cApplicationList)
        End Sub

    End Class

End Namespace
