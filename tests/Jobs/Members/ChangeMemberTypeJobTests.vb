Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule

Namespace Jobs.Members

    Public Class ChangeMemberTypeJobTests

        ''' <summary>
        ''' The five member-type radio names whose Enabled state is read; the expected result is the
        ''' enabled ones joined by commas.
        ''' </summary>
        Private Shared ReadOnly TypeRadios As String() = {"rdoTypeEndorser", "rdoTypeAdditionalEndorser", "rdoTypeInactiveEndorser", "rdoTypeProxy", "rdoTypeInactiveProxy"}

        ''' <summary>
        ''' The additional endorser becomes a proxy: her record is closed and a proxy record opened;
        ''' changing back to her saved type drops that record and reopens hers.
        ''' </summary>
        <Fact>
        Public Sub MakesTheAdditionalEndorserAProxyAndBack()
            ' Member 3 starts as an additional endorser (ADEN); of the five types only inactive
            ' endorser and proxy are enabled.
            Dim run As New ProgramRun(3)
            ' The same member object is read after each Publish, so both rounds are checked on one
            ' instance.
            Dim lucia As cFamilyMember = run.Data.CurrentFamilyMember
            Dim enabled As String = Nothing
            Dialogs.Expect(Of ChangeMemberType)( _
                Sub(view)
                    enabled = EnabledRadios(view, TypeRadios)
                    Choose(view, "rdoTypeProxy")
                    Dialogs.Click(view, "btnClose")
                End Sub)
            run.Publish("ChangeMemberType")

            Assert.Equal("rdoTypeInactiveEndorser,rdoTypeProxy", enabled)
            ' After the change, the closed ADEN approval with an end date comes first and the open
            ' PROX approval second; the flags move from ParentGuardian2In to ProxyIn.
            Dim approvals As List(Of cProxyEndorserApproval) = lucia.cProxyEndorserApprovalList.ToList()
            Assert.Equal("ADEN", approvals(0).MemberTypeCd.Trim())
            Assert.True(approvals(0).EndDt.HasValue)
            Assert.Equal("PROX", approvals(1).MemberTypeCd.Trim())
            Assert.False(approvals(1).EndDt.HasValue)
            Assert.True(lucia.ProxyIn AndAlso Not lucia.ParentGuardian2In)

            Dialogs.Expect(Of ChangeMemberType)( _
                Sub(view)
                    Choose(view, "rdoTypeAdditionalEndorser")
                    Dialogs.Click(view, "btnClose")
                End Sub)
            run.Publish("ChangeMemberType")

            ' Changing back leaves a single approval, the ADEN one reopened with no end date; the
            ' PROX approval is dropped rather than closed.
            Assert.False(lucia.cProxyEndorserApprovalList.Single().EndDt.HasValue)
            Assert.Equal("ADEN", lucia.CurrentTypeCode)
            Assert.True(lucia.ParentGuardian2In AndAlso Not lucia.ProxyIn)
        End Sub

    End Class

End Namespace
