Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule
Imports TALMEBEX.Shell

Namespace Jobs.Members

    ''' <summary>
    ''' Every test opens the member dialog through the ExistingMemberPopUp topic; "True" gives the
    ''' view-level dialog and "False" the editable one.
    ''' </summary>
    Public Class ExistingMemberJobTests

        <Fact>
        Public Sub EditsTheMemberAndAddsAnAlias()
            Dim run As New ProgramRun(0)
            Dim oldIDShown As Boolean
            ' Handlers queued with Expect and ExpectMessage run when Publish opens the dialog, so
            ' their results are stored in locals and asserted after Publish returns.
            Dialogs.Expect(Of NewMember)( _
                Sub(view)
                    ' This is read before anything is typed, so it reflects the dialog as first
                    ' shown.
                    oldIDShown = Dialogs.Find(Of Label)(view, "lblOldParticipantIDData").Visible
                    Dialogs.TypeText(view, "txtSpecialNeeds", "Needs an interpreter")
                    Dialogs.Click(view, "btnExistingAliases")
                    Dialogs.Click(view, "btnClose")
                End Sub)
            run.Publish("ExistingMemberPopUp", "False")

            Dim elena As cFamilyMember = run.Data.CurrentFamilyMember
            Assert.True(oldIDShown)
            Assert.Equal("Needs an interpreter", elena.SpecialNeeds)
            ' Single fails if the click added no alias or more than one.
            Dim added As cFMAlias = elena.cFMAliasList.Single(Function(a) a.IsNew)
            Assert.Equal("Elena Maria Reyes", String.Join(" ", added.FirstName, added.MiddleName, added.LastName))
        End Sub

        ''' <summary>
        ''' At view level the fields are read-only and what would change the member stays off, also
        ''' once the user has clicked through the fields; the family is written back unchanged.
        ''' </summary>
        <Fact>
        Public Sub ShowsTheMemberReadOnlyAtViewLevel()
            Dim run As New ProgramRun(0)
            ' The family is saved to text before the dialog opens, so the final comparison catches
            ' any write to it, including one made while clicking through the fields.
            Dim before As String = Program.SaveFamily(run.Root)
            Dim readOnlyFields As Boolean
            Dim enabled As String = Nothing
            Dialogs.Expect(Of NewMember)( _
                Sub(view)
                    readOnlyFields = {"txtFirstName", "txtMiddleName", "txtLastName", "txtSuffix", "txtSpecialNeeds", "dtmBirthDate"} _
                        .All(Function(n) Dialogs.Find(Of TextBoxBase)(view, n).ReadOnly)
                    ' Real mouse clicks go through each field's click handling, which must leave
                    ' the field read-only.
                    For Each field As String In {"txtFirstName", "dtmBirthDate", "txtSpecialNeeds", "txtMiddleName"}
                        Dialogs.MouseClick(Dialogs.Find(Of Control)(view, field))
                    Next
                    ' The names of the controls still enabled are joined, so a failure names the
                    ' culprit; an empty string means all three are off.
                    enabled = String.Join(",", {"llbPersonID", "btnExistingAliases", "btnChangeType"}.Where(Function(n) Dialogs.Find(Of Control)(view, n).Enabled))
                    Dialogs.Click(view, "btnClose")
                End Sub)
            run.Publish("ExistingMemberPopUp", "True")

            Assert.True(readOnlyFields)
            Assert.Equal("", enabled)
            Assert.Equal(before, Program.SaveFamily(run.Root))
        End Sub

        ''' <summary>
        ''' A participant whose application has no certification yet may be taken back (10064).
        ''' </summary>
        <Fact>
        Public Sub MakesTheMemberNoLongerAParticipant()
            Dim run As New ProgramRun(3)
            Dim lucia As cFamilyMember = run.Data.CurrentFamilyMember
            Dim participant As cParticipant = lucia.Participant
            ' Clearing the certifications of every application meets the precondition given in the
            ' summary.
            participant.cApplicationList.ForEach(Sub(application) application.cCertificationList.Clear())
            Dialogs.Expect(Of NewMember)( _
                Sub(view)
                    Dialogs.Click(view, "btnMakeNoParticipant")
                    Dialogs.Click(view, "btnClose")
                End Sub)
            ' The confirmation is answered Yes, and its text must contain message 10064 as the
            ' message service gives it.
            Dialogs.ExpectMessage("Yes", Sub(text) Assert.Contains(MessageText(run, 10064), text))
            run.Publish("ExistingMemberPopUp", "False")

            Assert.Empty(lucia.cParticipantList)
            ' Assert.Same checks that the very object was moved to the deleted list.
            Assert.Same(participant, lucia.cParticipantDeletedList.Single())
        End Sub

        ''' <summary>
        ''' Update DOB (a permission of the signed-on staff member): the new date is confirmed
        ''' (10606), checked, and its impacts listed (10608); Yes applies them.
        ''' </summary>
        <Fact>
        Public Sub UpdatesTheBirthDateWithItsImpacts()
            Dim run As New ProgramRun(2)
            Dim camila As cFamilyMember = run.Data.CurrentFamilyMember
            Dim newBirth As Date = camila.BirthDtDate.Value.AddDays(-20)
            ChangeBirthDate(newBirth)
            ' The messages are answered in the order they appear: the confirmation first, then the
            ' list of impacts.
            Dialogs.ExpectMessage("Yes", Sub(text) Assert.Contains(MessageText(run, 10606), text))
            Dialogs.ExpectMessage("Yes", Sub(text) Assert.Contains(MessageText(run, 10608), text))
            run.Publish("ExistingMemberPopUp", "False")

            Assert.Equal(newBirth, camila.BirthDtDate.Value)
            ' This is the impact checked: the first member's pregnancy that lists this member as
            ' an infant born gets the new delivery date, compared by date only.
            Dim birth As cPregnancy = run.Data.BenefitFamily.cFamilyMemberList(0).Participant.cPregnancyList _
                .Single(Function(p) p.cInfantBornList.Any(Function(i) i.FmemId = camila.ID))
            Assert.Equal(newBirth, birth.ActualDeliveryDt.Value.Date)
        End Sub

        ''' <summary>
        ''' A new birth date that breaks a rule (the expected date more than 8 weeks before it)
        ''' is listed under 10607 and the previous date is put back.
        ''' </summary>
        <Fact>
        Public Sub PutsBackABirthDateThatBreaksARule()
            Dim run As New ProgramRun(1)
            Dim daniel As cFamilyMember = run.Data.CurrentFamilyMember
            Dim born As Date = daniel.BirthDtDate.Value
            ' Ninety-seven days is well past the 8 weeks (56 days) the summary gives as the limit.
            ChangeBirthDate(born.AddDays(97))
            ' The confirmation is answered Yes without checking its text; the rule failure then
            ' comes as an OK-only message.
            Dialogs.ExpectMessage("Yes")
            Dialogs.ExpectMessage("OK", Sub(text) Assert.Contains(MessageText(run, 10607), text))
            run.Publish("ExistingMemberPopUp", "False")

            ' Getting the original date back shows that the broken rule undid the change.
            Assert.Equal(born, daniel.BirthDtDate.Value)
        End Sub

        ''' <summary>
        ''' Only the dialog handler is queued here; the caller queues the messages and publishes.
        ''' The date is typed as a short date string in the current culture.
        ''' </summary>
        Private Shared Sub ChangeBirthDate(ByVal newBirth As Date)
            Dialogs.Expect(Of NewMember)( _
                Sub(view)
                    Dialogs.Click(view, "btnUpdateDOB")
                    Dialogs.TypeText(view, "dtmBirthDate", newBirth.ToShortDateString())
                    Dialogs.Click(view, "btnClose")
                End Sub)
        End Sub

        ''' <summary>
        ''' Each link and button publishes its topic and opens its dialog; Change Member Type offers
        ''' an endorser only the types she may change to.
        ''' </summary>
        <Fact>
        Public Sub OpensTheMemberDialogs()
            Dim run As New ProgramRun(0)
            Dim opened As New List(Of String)
            Dim typeRadios As String = Nothing
            ' Nested Expect calls register each child dialog's handler before the click that opens
            ' it; Leave records the type name and closes the dialog, so opened shows the order in
            ' which they appeared.
            Dialogs.Expect(Of NewMember)( _
                Sub(view)
                    Dialogs.Expect(Of ChoosePersonID)(Sub(dialog) Leave(opened, dialog, "btnCancel"))
                    Dialogs.ClickLink(view, "llbPersonID")
                    Dialogs.Expect(Of Aliases)(Sub(dialog) Leave(opened, dialog, "btnClose"))
                    Dialogs.ClickLink(view, "lnkAliases")
                    Dialogs.Expect(Of FamilyMemberHistory)(Sub(dialog) Leave(opened, dialog, "btnClose"))
                    Dialogs.ClickLink(view, "lnkFamilyMemberHistory")
                    Dialogs.Expect(Of EndorserProxyHistory)(Sub(dialog) Leave(opened, dialog, "btnClose"))
                    Dialogs.ClickLink(view, "lnkEndorserProxyHistory")
                    Dialogs.Expect(Of ChangeMemberType)( _
                        Sub(dialog)
                            ' Only the enabled type radios are kept; for this member the test
                            ' expects just inactive endorser and proxy.
                            typeRadios = EnabledRadios(dialog, "rdoTypeEndorser", "rdoTypeAdditionalEndorser", "rdoTypeInactiveEndorser", "rdoTypeProxy", "rdoTypeInactiveProxy")
                            Leave(opened, dialog, "btnClose")
                        End Sub)
                    Dialogs.Click(view, "btnChangeType")
                    Dialogs.Expect(Of Enrollment)(Sub(dialog) Leave(opened, dialog, "btnFinish"))
                    Dialogs.ClickLink(view, "lnkEnrollment")
                    Dialogs.Click(view, "btnClose")
                End Sub)
            run.Publish("ExistingMemberPopUp", "False")

            Assert.Equal({"ChoosePersonID", "Aliases", "FamilyMemberHistory", "EndorserProxyHistory", "ChangeMemberType", "Enrollment"}, opened)
            Assert.Equal("rdoTypeInactiveEndorser,rdoTypeProxy", typeRadios)
            ' Closing ChangeMemberType without a choice must leave the type code unchanged.
            Assert.Equal("ENDR", run.Data.CurrentFamilyMember.CurrentTypeCode)
        End Sub

        ''' <summary>
        ''' Notes the dialog that opened and leaves it through the button.
        ''' </summary>
        Private Shared Sub Leave(ByVal opened As List(Of String), ByVal dialog As Control, ByVal button As String)
            ' GetType().Name gives the dialog's class name, which is what the expected list holds.
            opened.Add(dialog.GetType().Name)
            Dialogs.Click(dialog, button)
        End Sub

    End Class

End Namespace
