Imports TALMEBEX.ClinicServicesDataModule.EntityTranslators
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Services.ClinicServices.BusinessObjects

Public Class RosterTests

    <Fact>
    Public Sub MemberRosterTranslationCarriesDeletionsBothWays()
        Dim translator As New EntityTranslatorService
        translator.RegisterEntityTranslator(New MemberRosterDatasetTranslator())
        translator.RegisterEntityTranslator(New ClinicRosterMemberTranslator())
        Dim roster As New cMemberRosterDatasetEntity
        roster.cClinicRosterMemberList.Add(New cClinicRosterMember With {.FFMemberID = 7})
        roster.cClinicRosterMemberDeletedList.Add(New cClinicRosterMember With {.FFMemberID = 8})

        Dim sent As MemberRosterDatasetEntity = translator.Translate(Of MemberRosterDatasetEntity)(roster)
        Dim back As cMemberRosterDatasetEntity = translator.Translate(Of cMemberRosterDatasetEntity)(sent)

        Assert.Equal({8}, sent.ClinicRosterMembers.Where(Function(row) row.IsDeleted).Select(Function(row) row.FFMemberID))
        Assert.Equal({7}, back.cClinicRosterMemberList.Select(Function(member) member.FFMemberID))
        Assert.Equal({8}, back.cClinicRosterMemberDeletedList.Select(Function(member) member.FFMemberID))
    End Sub

End Class
