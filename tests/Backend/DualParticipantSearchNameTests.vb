Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Public Class DualParticipantSearchNameTests

    <Fact>
    Public Sub WritesNamesInTheOrderTheDisplayParameterAsks()
        Dim found As New cDualParticipantSearch With {.FirstName = "Maria", .MiddleName = "Elena", .LastName = "Garcia", .EndorserLastName = "Garza"}

        ' With "yes" the name reads first, middle, last; with "NO" it reads last name, comma, then
        ' first and middle, and EndorserName gives only EndorserLastName.
        found.DisplayName = "yes"
        Assert.Equal("Maria Elena Garcia", found.Name)
        found.DisplayName = "NO"
        Assert.Equal("Garcia, Maria Elena", found.Name)
        Assert.Equal("Garza", found.EndorserName)
    End Sub

End Class
