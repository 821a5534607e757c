Imports TALMEBEX.LAClinicCountiesController

Public Class LocalAgencyServiceTests

    <Fact>
    Public Sub UnknownIdsGiveNothing()
        Dim service As New LocalAgencyService

        ' Unknown clinic and agency IDs give Nothing rather than throwing.
        Assert.Null(service.GetClinic(Guid.NewGuid()))
        Assert.Null(service.GetLocalAgency(Guid.NewGuid()))
    End Sub

End Class
