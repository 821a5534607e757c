Imports TALMEBEX.SystemParameterController
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities

Public Class SystemParameterServiceTests

    <Fact>
    Public Sub APairParameterHoldsOnlyItsBounds()
        Dim parameter As cSystemParameter = New SystemParameterService().GetSystemParameter("clinicservices.incomehouseholdsizeerror")

        Assert.Equal(1, parameter.PairMin)
        Assert.Equal(16, parameter.PairMax)
        Assert.Null(parameter.IntegerValue)
        Assert.Null(parameter.CharacterValue)
    End Sub

    <Fact>
    Public Sub ANameThatIsNotOnFileGivesNothing()
        Dim service As New SystemParameterService

        Assert.Null(service.GetSystemParameter("ClinicServices.NoSuchParameter"))
        Assert.Null(service.GetSystemParameter(" ClinicServices.ShowOldParticipantID"))
        Assert.NotNull(service.GetSystemParameter("ClinicServices.ShowOldParticipantID"))
    End Sub

End Class
