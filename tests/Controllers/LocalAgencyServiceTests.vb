Imports TALMEBEX.LAClinicCountiesController
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities

Public Class LocalAgencyServiceTests

    <Fact>
    Public Sub AClinicLeadsToItsAgencyAndUnknownIdsToNothing()
        Dim service As New LocalAgencyService
        Dim clinic As cClinicList = service.GetClinic(New Guid("c1000000-0000-0000-0000-000000000004"))

        Assert.Equal("5", clinic.AltitudeCd)
        Assert.Equal(New Guid("1a000000-0000-0000-0000-000000000003"), service.GetLocalAgency(clinic.LA_ID).ID)
        Assert.Null(service.GetClinic(Guid.NewGuid()))
        Assert.Null(service.GetLocalAgency(Guid.NewGuid()))
    End Sub

End Class
