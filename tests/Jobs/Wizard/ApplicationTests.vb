Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule
Imports TALMEBEX.PopUpModule.BusinessEntities
Imports TALMEBEX.PopUpModule.Services

Namespace Jobs.Wizard

    ''' <summary>
    ''' "Application": the participant's application, regular, out-of-state VOC or pre-certified.
    ''' Lucia (member 3) is a breastfeeding woman, Camila (member 2) a child.
    ''' </summary>
    Public Class ApplicationTests

        ''' <summary>
        ''' First day of the current month; the other dates count from it, so the test works in any
        ''' month.
        ''' </summary>
        Private Shared ReadOnly MonthStart As Date = New Date(Date.Today.Year, Date.Today.Month, 1)
        ''' <summary>
        ''' First day of the month two months back, so the certification has already begun.
        ''' </summary>
        Private Shared ReadOnly CertStart As Date = MonthStart.AddMonths(-2)
        ''' <summary>
        ''' First of the month five months ahead, less one day: the last day of the fourth month
        ''' ahead, a month end as the calendar issuance cycle requires.
        ''' </summary>
        Private Shared ReadOnly CertEnd As Date = MonthStart.AddMonths(5).AddDays(-1)
        ''' <summary>
        ''' Sixth day of CertStart's month: inside the certification and before today.
        ''' </summary>
        Private Shared ReadOnly BenefitStart As Date = CertStart.AddDays(5)

        Private Shared Sub TypeDate(ByVal view As Control, ByVal name As String, ByVal value As Date)
            Dialogs.TypeText(view, name, value.ToString("MM/dd/yyyy"))
        End Sub

        <Fact>
        Public Sub RecordsAnOutOfStateVOCApplication()
            ' Member 3, the breastfeeding woman, for whom the VOC choice must be enabled and
            ' visible, or ClickRadio fails.
            Dim run As New ProgramRun(3)
            Dialogs.Expect(Of PopUpModule.Application)( _
                Sub(view)
                    WizardSteps.ClickRadio(view, "rdoVOC")
                    TypeDate(view, "dtmCertStart", CertStart)
                    TypeDate(view, "dtmCertEnd", CertEnd)
                    TypeDate(view, "dtmBeneStart", BenefitStart)
                    TypeDate(view, "dtmBeneEnd", BenefitStart.AddDays(30))
                    Dialogs.Click(view, "btnNext")
                End Sub)

            ' The handler given to Expect drives the dialog that this publication opens, so it is
            ' registered first.
            run.Publish("Application")

            ' Last() takes the application just added to the participant's list.
            Dim application As cApplication = run.Data.CurrentFamilyMember.cParticipantList(0).cApplicationList.Last()
            Assert.Equal("VOC", application.ApplicationTypeCd)
            ' .Date drops any time part, so only the day is compared.
            Assert.Equal(CertStart, application.VOCLastCertBegDt.Value.Date)
            Assert.Equal(CertEnd, application.VOCLastCertEndDt.Value.Date)
            Assert.Equal(BenefitStart, application.VOCBenefitStartDt.Value.Date)
            Assert.Equal(BenefitStart.AddDays(30), application.VOCBenefitEndDt.Value.Date)
            ' A VOC application sends the wizard on to enrollment.
            Assert.Equal(ParticipantWizrdFlowAction.Enroll, run.Root.Services.Get(Of IBuildParticipantService)(True).ParticipantWizardFlowActionResult)
        End Sub

        ''' <summary>
        ''' Each VOC date entered shows the first rule still broken, in the rules' order; with the
        ''' calendar issuance cycle the certification must end on a month's last day.
        ''' </summary>
        <Fact>
        Public Sub VOCDatesFollowTheirRules()
            Dim run As New ProgramRun(3)
            Dim shown As New List(Of String)
            Dialogs.Expect(Of PopUpModule.Application)( _
                Sub(view)
                    Dim enter As Action(Of String, Date) = _
                        Sub(name, value)
                            TypeDate(view, name, value)
                            ' Keeps only the leading message code; an empty status yields "".
                            shown.Add(Dialogs.Status(view).Split(" "c)(0))
                        End Sub
                    WizardSteps.ClickRadio(view, "rdoVOC")
                    ' The status right after choosing VOC, before any date is entered.
                    shown.Add(Dialogs.Status(view).Split(" "c)(0))
                    enter("dtmCertStart", CertStart)
                    enter("dtmCertEnd", CertEnd)
                    ' Benefit start one day before the certification start; the next entry is
                    ' tomorrow, then the valid BenefitStart.
                    enter("dtmBeneStart", CertStart.AddDays(-1))
                    enter("dtmBeneStart", Date.Today.AddDays(1))
                    enter("dtmBeneStart", BenefitStart)
                    ' Benefit end a day before benefit start, then the valid end thirty days after
                    ' it.
                    enter("dtmBeneEnd", BenefitStart.AddDays(-1))
                    enter("dtmBeneEnd", BenefitStart.AddDays(30))
                    Assert.True(WizardSteps.IsEnabled(view, "btnNext"))
                    ' A day short of CertEnd is no longer a month's last day.
                    enter("dtmCertEnd", CertEnd.AddDays(-1))
                    ' The last day of the previous month: a month end, but already past.
                    enter("dtmCertEnd", MonthStart.AddDays(-1))
                    Assert.False(WizardSteps.IsEnabled(view, "btnNext"))
                    Dialogs.Click(view, "btnBack")
                End Sub)

            run.Publish("Application")

            ' Ten codes: one after choosing VOC and one for each of the nine dates; "" marks the
            ' point where every rule holds.
            Assert.Equal({"9001", "9001", "9001", "9009", "9024", "9001", "9022", "", "10040", "9023"}, shown)
        End Sub

        ''' <summary>
        ''' Only a pregnant woman or an infant a few days old can be pre-certified (20006); with
        ''' the choice taken back the application is regular again.
        ''' </summary>
        <Fact>
        Public Sub PreCertifiesNoChild()
            ' Member 2, a child, so pre-certifying is refused.
            Dim run As New ProgramRun(2)
            Dialogs.Expect(Of PopUpModule.Application)( _
                Sub(view)
                    WizardSteps.ClickRadio(view, "rdoPreCertify")
                    Assert.StartsWith("20006 ", Dialogs.Status(view))
                    Assert.False(WizardSteps.IsEnabled(view, "btnNext"))
                    ' Clicking the same radio again takes the choice back, which clears the
                    ' refusal so Next ends the dialog.
                    WizardSteps.ClickRadio(view, "rdoPreCertify")
                    Dialogs.Click(view, "btnNext")
                End Sub)

            run.Publish("Application")

            Assert.Equal("REG", run.Data.CurrentFamilyMember.cParticipantList(0).cApplicationList.Last().ApplicationTypeCd)
        End Sub

    End Class

End Namespace
