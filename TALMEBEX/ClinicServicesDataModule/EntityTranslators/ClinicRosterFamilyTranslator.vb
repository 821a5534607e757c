Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.Services.ClinicServices.BusinessObjects

Namespace ClinicServicesDataModule.EntityTranslators

    ''' <summary>
    ''' Translates one family roster row between the back end's ClinicRosterFamilyEntity and the
    ''' module's cClinicRosterFamily. Whether the row is deleted is the roster's concern: the
    ''' FamilyRosterDatasetTranslator sets and reads it.
    ''' </summary>
    Public Class ClinicRosterFamilyTranslator
        Inherits EntityMapperTranslator(Of cClinicRosterFamily, ClinicRosterFamilyEntity)

        Protected Overrides Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As cClinicRosterFamily) As ClinicRosterFamilyEntity
            Dim row As New ClinicRosterFamilyEntity
            row.FFFamilyID = value.FFFamilyID
            Return row
        End Function

        Protected Overrides Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As ClinicRosterFamilyEntity) As cClinicRosterFamily
            Dim family As New cClinicRosterFamily
            family.FFFamilyID = value.FFFamilyID
            family.AcceptOriginalValues()
            Return family
        End Function

    End Class

End Namespace
