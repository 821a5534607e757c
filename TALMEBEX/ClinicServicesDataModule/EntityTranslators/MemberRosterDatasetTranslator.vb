Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.Services.ClinicServices.BusinessObjects

Namespace ClinicServicesDataModule.EntityTranslators

    ''' <summary>
    ''' Translates a clinic's member roster between the back end's MemberRosterDatasetEntity and
    ''' the module's cMemberRosterDatasetEntity. Rows go through the registered
    ''' ClinicRosterMemberTranslator. Towards the back end, the roster's deleted list goes as rows
    ''' marked deleted (so the save drops them); rows marked deleted that come back land in the
    ''' deleted list.
    ''' </summary>
    Public Class MemberRosterDatasetTranslator
        Inherits EntityMapperTranslator(Of cMemberRosterDatasetEntity, MemberRosterDatasetEntity)

        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cMemberRosterDatasetEntity) As MemberRosterDatasetEntity
            Dim roster As New MemberRosterDatasetEntity
            For Each member As cClinicRosterMember In value.cClinicRosterMemberList
                roster.ClinicRosterMembers.Add(service.Translate(Of ClinicRosterMemberEntity)(member))
            Next
            For Each member As cClinicRosterMember In value.cClinicRosterMemberDeletedList
                Dim row As ClinicRosterMemberEntity = service.Translate(Of ClinicRosterMemberEntity)(member)
                row.IsDeleted = True
                roster.ClinicRosterMembers.Add(row)
            Next
            Return roster
        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As MemberRosterDatasetEntity) As cMemberRosterDatasetEntity
            Dim roster As New cMemberRosterDatasetEntity
            For Each row As ClinicRosterMemberEntity In value.ClinicRosterMembers
                Dim member As cClinicRosterMember = service.Translate(Of cClinicRosterMember)(row)
                If row.IsDeleted Then
                    roster.cClinicRosterMemberDeletedList.Add(member)
                Else
                    roster.cClinicRosterMemberList.Add(member)
                End If
            Next
            Return roster
        End Function

    End Class

End Namespace
