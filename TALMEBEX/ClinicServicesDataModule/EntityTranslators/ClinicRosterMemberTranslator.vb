Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.Services.ClinicServices.BusinessObjects

Namespace ClinicServicesDataModule.EntityTranslators

    ''' <summary>
    ''' Translates one member roster row between the back end's ClinicRosterMemberEntity and the
    ''' module's cClinicRosterMember. Whether the row is deleted is the roster's concern: the
    ''' MemberRosterDatasetTranslator sets and reads it.
    ''' </summary>
    Public Class ClinicRosterMemberTranslator
        Inherits EntityMapperTranslator(Of cClinicRosterMember, ClinicRosterMemberEntity)

        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cClinicRosterMember) As ClinicRosterMemberEntity
            Dim row As New ClinicRosterMemberEntity
            row.FFMemberID = value.FFMemberID
            Return row
        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As ClinicRosterMemberEntity) As cClinicRosterMember
            Dim member As New cClinicRosterMember
            member.FFMemberID = value.FFMemberID
            member.AcceptOriginalValues()
            Return member
        End Function

    End Class

End Namespace
