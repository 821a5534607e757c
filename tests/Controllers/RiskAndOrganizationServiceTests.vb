Imports TALMEBEX.OrganizationController
Imports TALMEBEX.RiskController
Imports TALMEBEX.RiskController.Interface.BusinessEntities

Public Class RiskAndOrganizationServiceTests

    <Fact>
    Public Sub RetiredRisksAreLeftOutAndEachKeepsAllItsPriorityRows()
        Dim service As New RiskService
        Dim active = service.GetRisks(True)
        ' First throws if "201" is not in the active list, so the test also needs that risk to be
        ' active.
        Dim lowHemoglobin As cParticipantRiskCode = active.First(Function(risk) risk.ParticipantRiskCd = "201")
        ' Keys and values that FindFirstInTheList matches a priority row against: participant type
        ' C with status A.
        Dim childRows As New Hashtable From {{"ParticipantTypeCd", "C"}, {"Status", "A"}}

        Assert.DoesNotContain("502", active.Select(Function(risk) risk.ParticipantRiskCd))
        ' All six priority rows stay attached to the risk after the active filter, not only those
        ' of one participant type.
        Assert.Equal(6, lowHemoglobin.cParticipantRiskCodePriorityList.Count)
        Assert.False(lowHemoglobin.cParticipantRiskCodePriorityList.FindFirstInTheList(childRows).HighRiskIn)
    End Sub

    <Fact>
    Public Sub OrganizationsNoLongerTakingReferralsAreLeftOutOfTheActiveList()
        Dim service As New OrganizationService

        Assert.DoesNotContain("Old Mill Community Clinic", service.GetOrganizations(True).Select(Function(org) org.Name))
    End Sub

End Class
