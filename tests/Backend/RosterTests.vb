Imports TALMEBEX.ClinicServer.Backend
Imports TALMEBEX.ClinicServicesDataModule.EntityTranslators
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Services.ClinicServices.BusinessObjects

Public Class RosterTests

    Private Shared ReadOnly ClinicA As New Guid("c1000000-0000-0000-0000-000000000001")
    Private Shared ReadOnly ClinicB As New Guid("c1000000-0000-0000-0000-000000000002")

    ''' <summary>
    ''' As the Choose Family ID pop-up does it: read, move the chosen ID to the deleted list, save.
    ''' </summary>
    <Fact>
    Public Sub SavedRosterNoLongerHasTheRemovedIdAndCannotGiveItTwice()
        Using folder As New BackendDataFolder
            folder.Write("familyroster.tsv", "ClinicID|FFFamilyID", ClinicA.ToString() & "|500", ClinicA.ToString() & "|501", ClinicB.ToString() & "|501", ClinicA.ToString() & "|502")
            Dim translator As New EntityTranslatorService
            translator.RegisterEntityTranslator(New FamilyRosterDatasetTranslator(Guid.NewGuid()))
            translator.RegisterEntityTranslator(New ClinicRosterFamilyTranslator())
            Dim backend As New ClinicBackendService(folder.Path, 100)

            Dim roster As cFamilyRosterDatasetEntity = translator.Translate(Of cFamilyRosterDatasetEntity)(backend.GetRosterFamilyIds(ClinicA))
            Dim taken As cClinicRosterFamily = roster.cClinicRosterFamilyList.Single(Function(family) family.FFFamilyID = 501)
            roster.cClinicRosterFamilyDeletedList.Add(taken)
            roster.cClinicRosterFamilyList.Remove(taken)

            Assert.NotNull(backend.SaveRosterFamilyIds(ClinicA, translator.Translate(Of FamilyRosterDatasetEntity)(roster)))
            Dim reread As New ClinicBackendService(folder.Path, 100)
            Assert.Equal({500, 502}, reread.GetRosterFamilyIds(ClinicA).ClinicRosterFamilies.Select(Function(row) row.FFFamilyID))
            Assert.Equal({501}, reread.GetRosterFamilyIds(ClinicB).ClinicRosterFamilies.Select(Function(row) row.FFFamilyID))
            Assert.Null(backend.SaveRosterFamilyIds(ClinicA, translator.Translate(Of FamilyRosterDatasetEntity)(roster)))
        End Using
    End Sub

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
