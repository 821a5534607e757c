Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule

Namespace Jobs.Members

    Public Class NewMemberJobTests

        Private Shared Sub EnterMember(ByVal view As NewMember, ByVal first As String, ByVal last As String)
            Dialogs.TypeText(view, "txtFirstName", first)
            Dialogs.TypeText(view, "txtLastName", last)
            Dialogs.TypeText(view, "dtmBirthDate", New Date(1990, 5, 1).ToShortDateString())
        End Sub

        ''' <summary>
        ''' The family has no clinic yet, so no local agency either.
        ''' </summary>
        <Fact>
        Public Sub AddsAProxyWithItsApprovalRecord()
            Dim run As New ProgramRun()
            run.Data.BenefitFamily.Cln_ID = Guid.Empty
            Dim emptyAge As String = Nothing
            Dialogs.Expect(Of NewMember)( _
                Sub(view)
                    emptyAge = Dialogs.Find(Of Label)(view, "lblAgeData").Text
                    EnterMember(view, "Sofia", "Reyes")
                    Choose(view, "rdoProxy")
                    Dialogs.Click(view, "btnClose")
                End Sub)
            run.Publish("New Member")

            Assert.Equal("Age:", emptyAge.Trim())
            Dim added As cFamilyMember = run.Data.BenefitFamily.cFamilyMemberList.Single(Function(m) m.FirstName = "Sofia")
            Assert.Equal(New Date(1990, 5, 1), added.BirthDtDate.Value)
            Assert.True(added.ProxyIn)
            Assert.Equal("PROX", added.cProxyEndorserApprovalList.Single().MemberTypeCd.Trim())
        End Sub

        ''' <summary>
        ''' A second member of the same full name shows 9006, a member with no role and no
        ''' participant 9089 (and cannot close); Delete (9040) takes the member out and keeps the
        ''' income family named after the member, since another member bears that name too.
        ''' </summary>
        <Fact>
        Public Sub ShowsTheMistakesAndDeletes()
            Dim run As New ProgramRun()
            Dim statuses As New List(Of String)
            Dim closeEnabled As Boolean = True
            Dialogs.Expect(Of NewMember)( _
                Sub(view)
                    EnterMember(view, "Elisa", "Reyes")
                    Dialogs.TypeText(view, "txtMiddleName", "Maria")
                    statuses.Add(Dialogs.Status(view))
                    closeEnabled = Dialogs.Find(Of Button)(view, "btnClose").Enabled
                    Dialogs.TypeText(view, "txtFirstName", "Elena")
                    statuses.Add(Dialogs.Status(view))
                    Dialogs.Click(view, "btnDelete")
                End Sub)
            Dialogs.ExpectMessage("Yes", Sub(text) Assert.Contains(String.Format(MessageText(run, 9040), "Family Member"), text))
            run.Publish("New Member")

            Assert.StartsWith("9089 ", statuses(0))
            Assert.False(closeEnabled)
            Assert.StartsWith("9006 ", statuses(1))
            Assert.Equal(5, run.Data.BenefitFamily.cFamilyMemberList.Count)
            Assert.Equal("Elena Maria Reyes", run.Data.BenefitFamily.cIncomeFamilyList.Single().Description)
        End Sub

        ''' <summary>
        ''' The first member of a new family is its parent/guardian and gets the initial income
        ''' family; deleting that member takes its income family too.
        ''' </summary>
        <Fact>
        Public Sub GivesAOneMemberFamilyItsIncomeFamily()
            Dim run As New ProgramRun()
            Dim family As cBenefitFamily = run.Data.BenefitFamily
            family.cFamilyMemberList.Clear()
            family.cIncomeFamilyList.Clear()
            Dialogs.Expect(Of NewMember)( _
                Sub(view)
                    EnterMember(view, "Ana", "Lopez")
                    Dialogs.Click(view, "btnClose")
                End Sub)
            run.Publish("New Member")

            Dim first As cFamilyMember = family.cFamilyMemberList.Single()
            Assert.Equal("ENDR", first.cProxyEndorserApprovalList.Single().MemberTypeCd.Trim())
            Assert.Equal("Ana Lopez", family.cIncomeFamilyList.Single().Description)

            Dialogs.Expect(Of NewMember)(Sub(view) Dialogs.Click(view, "btnDelete"))
            Dialogs.ExpectMessage("Yes")
            run.Publish("ExistingMemberPopUp", "False")

            Assert.Empty(family.cFamilyMemberList)
            Assert.Empty(family.cIncomeFamilyList)
        End Sub

    End Class

End Namespace
