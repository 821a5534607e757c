Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities

Namespace LAClinicCountiesController.Interface.Services

    ''' <summary>
    ''' The local agencies and their clinics.
    ''' </summary>
    Public Interface ILocalAgencyService

        ''' <summary>
        ''' The clinic with that ID, or Nothing when there is none.
        ''' </summary>
        Function GetClinic(ByVal clinicId As Guid) As cClinicList

        ''' <summary>
        ''' The local agency with that ID, or Nothing when there is none.
        ''' </summary>
        Function GetLocalAgency(ByVal localAgencyId As Guid) As cLocalAgency

    End Interface

End Namespace
