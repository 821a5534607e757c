Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Services.ClinicServices.BusinessObjects

Namespace ClinicServicesDataModule.EntityTranslators

    ''' <summary>
    ''' Translates the result of the dual participant search between the back end's
    ''' DualParticipantSearchDatasetEntity and the module's cDualParticipantSearchDatasetEntity,
    ''' rows included (a found participant's ID becomes the row's ID). The search screen's presenter
    ''' translates with it but does not register it: whoever builds the entity translator service
    ''' registers it.
    ''' </summary>
    Public Class DualParticipantSearchDatasetTranslator
        Inherits EntityMapperTranslator(Of cDualParticipantSearchDatasetEntity, DualParticipantSearchDatasetEntity)

        ''' <summary>
        ''' Builds a new back-end result with one DualParticipantSearchEntity per found row, in list
        ''' order, copying every field across; an empty list gives an empty result. The service
        ''' argument goes unused because the rows are built here, not through a registered row
        ''' translator.
        ''' </summary>
        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cDualParticipantSearchDatasetEntity) As DualParticipantSearchDatasetEntity
            Dim result As New DualParticipantSearchDatasetEntity
            For Each found As cDualParticipantSearch In value.cDualParticipantSearchList
                Dim row As New DualParticipantSearchEntity
                ' The found row's own ID is the participant's ID, and ServiceToBusiness maps
                ' ParticipantID back onto ID, so a round trip keeps it.
                row.ParticipantID = found.ID
                row.FFFamilyID = found.FFFamilyID
                row.FFMemberID = found.FFMemberID
                row.FirstName = found.FirstName
                row.MiddleName = found.MiddleName
                row.LastName = found.LastName
                row.BirthDt = found.BirthDt
                ' Category and WICStatus hold the back end's code values unchanged; nothing here
                ' turns them into descriptions.
                row.CategoryDc = found.Category
                row.WICStatusDc = found.WICStatus
                row.EndorserFirstName = found.EndorserFirstName
                row.EndorserLastName = found.EndorserLastName
                result.DualParticipantSearches.Add(row)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Mirrors BusinessToService field for field and keeps the order the back end returned the
        ''' rows in.
        ''' </summary>
        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As DualParticipantSearchDatasetEntity) As cDualParticipantSearchDatasetEntity
            Dim result As New cDualParticipantSearchDatasetEntity
            For Each row As DualParticipantSearchEntity In value.DualParticipantSearches
                Dim found As New cDualParticipantSearch
                found.ID = row.ParticipantID
                found.FFFamilyID = row.FFFamilyID
                found.FFMemberID = row.FFMemberID
                found.FirstName = row.FirstName
                found.MiddleName = row.MiddleName
                found.LastName = row.LastName
                found.BirthDt = row.BirthDt
                found.Category = row.CategoryDc
                found.WICStatus = row.WICStatusDc
                found.EndorserFirstName = row.EndorserFirstName
                found.EndorserLastName = row.EndorserLastName
                ' Called only after every field is set, so each loaded row starts out unchanged.
                ' Called any earlier, the assignments that follow would count as edits.
                found.AcceptOriginalValues()
                result.cDualParticipantSearchList.Add(found)
            Next
            Return result
        End Function

    End Class

End Namespace
