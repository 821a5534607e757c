Imports TALMEBEX.PopUpModule
Imports TALMEBEX.PopUpModule.BusinessEntities
Imports TALMEBEX.PopUpModule.Services

Namespace Jobs.Wizard

    ''' <summary>
    ''' "Dual Particpant Search": the state-wide search of the back end for the member.
    ''' </summary>
    Public Class DualSearchTests

        ''' <summary>
        ''' The family ID of each result row, in the grid's order.
        ''' </summary>
        Private Shared Function FoundFamilies(ByVal view As DualParticipantSearch) As Integer()
            Return Dialogs.Find(Of DataGridView)(view, "grdSearchResults").Rows.Cast(Of DataGridViewRow)() _
                .Select(Function(row) CInt(row.Cells("FamilyIDColumn").Value)).ToArray()
        End Function

        <Fact>
        Public Sub SearchesTheBackEndWithTheMembersNameAndListsItsMatches()
            Dim run As New ProgramRun()
            Dim exact As Integer() = Nothing
            Dim wild As Integer() = Nothing
            Dialogs.Expect(Of DualParticipantSearch)( _
                Sub(view)
                    ' The first search uses the member's name as entered.
                    Dialogs.Click(view, "btnSearch")
                    exact = FoundFamilies(view)
                    ' Ticking both name boxes widens the search, which then also finds family
                    ' 202007.
                    WizardSteps.Tick(view, "chkFirstName")
                    WizardSteps.Tick(view, "chkLastName")
                    Dialogs.Click(view, "btnSearch")
                    wild = FoundFamilies(view)
                    ' A status of "" means neither the too-many-results code nor the nothing-found
                    ' code was shown.
                    Assert.Equal("", Dialogs.Status(view))
                    Dialogs.Click(view, "btnNext")
                End Sub)

            run.Publish("Dual Particpant Search")

            Assert.Equal({202006}, exact)
            Assert.Equal({202006, 202007}, wild)
            ' A passed search sends the wizard on to category assignment.
            Assert.Equal(ParticipantWizrdFlowAction.AssignCategory, run.Root.Services.Get(Of IBuildParticipantService)(True).ParticipantWizardFlowActionResult)
        End Sub

        ''' <summary>
        ''' A participant built for a member joins the endorser's income family, looked up by the
        ''' first 40 characters of the endorser's name: a longer name adds that family once.
        ''' </summary>
        <Fact>
        Public Sub AddsTheIncomeFamilyOfALongEndorserNameOnce()
            Dim run As New ProgramRun(4)
            ' The endorser's full name, "Elena Maria Reyes " plus this last name, runs past 40
            ' characters; its first 40 are "Elena Maria Reyes Montenegro de la Fuent".
            run.Data.BenefitFamily.Endorser.LastName = "Reyes Montenegro de la Fuente Alvarado"
            ' The second pass must find the family the first one added by its cut name, not add
            ' another.
            For pass As Integer = 1 To 2
                ' Emptied so each pass builds a new participant for the member.
                run.Data.CurrentFamilyMember.cParticipantList.Clear()
                WizardSteps.ExpectSearchAndNext("M")
                run.Publish("Dual Particpant Search")
            Next

            ' The family already present plus exactly one with the cut name.
            Assert.Equal({"Elena Maria Reyes", "Elena Maria Reyes Montenegro de la Fuent"}, _
                         run.Data.BenefitFamily.cIncomeFamilyList.Select(Function(family) family.Description))
        End Sub

        ''' <summary>
        ''' A new member has no sex yet (9001, no search); a search that reaches the most results
        ''' shows 9029 and keeps Next off; one that finds nothing shows 9032 and lets Next on.
        ''' </summary>
        <Fact>
        Public Sub TellsOfNoSexTooManyMatchesAndNone()
            Dim run As New ProgramRun()
            ' A limit of two results, so finding two families already reaches it.
            WizardSteps.SetParameter(run, "ClinicServices.MaxSearchResults", Nothing, 2)
            WizardSteps.ExpectNewMember("Maria", "Garcia", New Date(1994, 3, 12))
            Dialogs.Expect(Of DualParticipantSearch)( _
                Sub(view)
                    Assert.StartsWith("9001 ", Dialogs.Status(view))
                    ' Search stays disabled until a sex is chosen.
                    Assert.False(WizardSteps.IsEnabled(view, "btnSearch"))
                    WizardSteps.Pick(view, "cboSex", "F")
                    ' Includes the chosen sex in the search's criteria.
                    WizardSteps.Tick(view, "chkSex")
                    Dialogs.Click(view, "btnSearch")
                    ' Two families, equal to the limit, hence 9029.
                    Assert.Equal({101001, 201001}, FoundFamilies(view))
                    Assert.StartsWith("9029 ", Dialogs.Status(view))
                    Assert.False(WizardSteps.IsEnabled(view, "btnNext"))
                    ' Searching again with the other sex finds no one.
                    WizardSteps.Pick(view, "cboSex", "M")
                    Dialogs.Click(view, "btnSearch")
                    Assert.Empty(FoundFamilies(view))
                    Assert.StartsWith("9032 ", Dialogs.Status(view))
                    Assert.True(WizardSteps.IsEnabled(view, "btnNext"))
                    ' Back returns to the new member step, where Delete and a "Yes" to the
                    ' confirmation remove the member.
                    Dialogs.Click(view, "btnBack")
                End Sub)
            Dialogs.Expect(Of NewMember)(Sub(view) Dialogs.Click(view, "btnDelete"))
            Dialogs.ExpectMessage("Yes")

            run.Publish("Build Participant")

            ' The member typed in is no longer in the family.
            Assert.DoesNotContain(run.Data.BenefitFamily.cFamilyMemberList, Function(member) member.FirstName = "Maria")
        End Sub

    End Class

End Namespace
