Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.Services.ClinicServices.BusinessObjects

Namespace ClinicServicesDataModule.EntityTranslators

    ''' <summary>
    ''' Translates a clinic's family roster between the back end's FamilyRosterDatasetEntity and the
    ''' module's cFamilyRosterDatasetEntity. Rows go through the registered
    ''' ClinicRosterFamilyTranslator. Towards the back end, the roster's deleted list goes as rows
    ''' marked deleted (so the save drops them) and the roster is stamped with the session ID the
    ''' translator was made with; rows marked deleted that come back land in the deleted list.
    ''' </summary>
    Public Class FamilyRosterDatasetTranslator
        Inherits EntityMapperTranslator(Of cFamilyRosterDatasetEntity, FamilyRosterDatasetEntity)

        Private ReadOnly _sessionID As Guid

        ''' <summary>
        ''' sessionID: the signed-on session, sent with every roster saved.
        ''' </summary>
        Public Sub New(ByVal sessionID As Guid)
            _sessionID = sessionID
        End Sub

        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cFamilyRosterDatasetEntity) As FamilyRosterDatasetEntity
            Dim roster As New FamilyRosterDatasetEntity
            roster.SessionID = _sessionID
            For Each family As cClinicRosterFamily In value.cClinicRosterFamilyList
                roster.ClinicRosterFamilies.Add(service.Translate(Of ClinicRosterFamilyEntity)(family))
            Next
            For Each family As cClinicRosterFamily In value.cClinicRosterFamilyDeletedList
                Dim row As ClinicRosterFamilyEntity = service.Translate(Of ClinicRosterFamilyEntity)(family)
                row.IsDeleted = True
                roster.ClinicRosterFamilies.Add(row)
            Next
            Return roster
        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As FamilyRosterDatasetEntity) As cFamilyRosterDatasetEntity
            Dim roster As New cFamilyRosterDatasetEntity
            For Each row As ClinicRosterFamilyEntity In value.ClinicRosterFamilies
                Dim family As cClinicRosterFamily = service.Translate(Of cClinicRosterFamily)(row)
                If row.IsDeleted Then
                    roster.cClinicRosterFamilyDeletedList.Add(family)
                Else
                    roster.cClinicRosterFamilyList.Add(family)
                End If
            Next
            Return roster
        End Function

    End Class

End Namespace
