Imports TALMEBEX.SystemParameterController

Public Class SystemParameterServiceTests

    <Fact>
    Public Sub ANameThatIsNotOnFileGivesNothing()
        Dim service As New SystemParameterService

        Assert.Null(service.GetSystemParameter("ClinicServices.NoSuchParameter"))
        ' A leading space gives no match, so the name is not trimmed before the lookup; the same
        ' name without the space is found.
        Assert.Null(service.GetSystemParameter(" ClinicServices.ShowOldParticipantID"))
        Assert.NotNull(service.GetSystemParameter("ClinicServices.ShowOldParticipantID"))
    End Sub

End Class
