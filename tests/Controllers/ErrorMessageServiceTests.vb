Imports TALMEBEX.ErrorMessageController
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities

Public Class ErrorMessageServiceTests

    <Fact>
    Public Sub FillingAMessagesPlaceholdersLeavesTheNextCopyUnfilled()
        Dim service As New ErrorMessageService
        Dim first As cErrorMessage = service.GetErrorMessage(9022)
        ' The message text is a format string with {0} and {1}, which this fills on the fetched
        ' object.
        first.PublicErrorDc = String.Format(first.PublicErrorDc, "Certification End Date", "Certification Start Date")

        Assert.Equal("Certification End Date must be on or after Certification Start Date.", first.PublicErrorDc)
        ' A second fetch still shows the placeholders, so filling one caller's message leaves
        ' later fetches unchanged.
        Assert.Equal("{0} must be on or after {1}.", service.GetErrorMessage(9022).PublicErrorDc)
    End Sub

End Class
