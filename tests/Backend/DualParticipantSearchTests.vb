Imports TALMEBEX.ClinicServer.Backend

Public Class DualParticipantSearchTests

    Private Shared Function WriteParticipants(ByVal folder As BackendDataFolder) As BackendDataFolder
        folder.Write("participants.tsv",
            "FFFamilyID|FFMemberID|FirstName|MiddleName|LastName|SexCd|BirthDt|Category|WICStatus|EndorserFirstName|EndorserLastName",
            "101001|1|Maria|Elena|Garcia|F|1994-03-12|Postpartum Woman|Active|Maria|Garcia",
            "101001|2|Mario||Garcia|M|1994-03-12|Child|Active|Maria|Garcia",
            "102001|3|maria||GARZA|F|1994-03-12|Pregnant Woman|Active|Ana|Garza",
            "102002|4|Marta||Smith|F|1994-03-12|Pregnant Woman|Active|Marta|Smith",
            "201001|5|Maria||Garcia|F|1990-01-01|Pregnant Woman|Active|Maria|Garcia",
            "201002|6|Ana||Garcia|F|1994-03-12|Pregnant Woman|Terminated|Ana|Garcia")
        Return folder
    End Function

    Private Shared Function MemberIDs(ByVal backend As ClinicBackendService, ByVal firstName As String, ByVal firstWild As Boolean, ByVal lastName As String, ByVal lastWild As Boolean, ByVal sex As String, ByVal dateOfBirth As Date?) As Integer()
        Return backend.DualParticipantSearch(firstName, firstWild, lastName, lastWild, sex, dateOfBirth).DualParticipantSearches.Select(Function(found) found.FFMemberID).ToArray()
    End Function

    <Fact>
    Public Sub MatchesWildCardsOnlyWhenFlaggedAndSexAndBirthDateWhenGiven()
        Using folder As BackendDataFolder = WriteParticipants(New BackendDataFolder)
            Dim backend As New ClinicBackendService(folder.Path, 100)

            Assert.Equal({1, 3}, MemberIDs(backend, "M%", True, "Gar%", True, "F", New Date(1994, 3, 12)))
            Assert.Empty(MemberIDs(backend, "M%", False, "Gar%", False, Nothing, Nothing))
            Assert.Equal({1, 5}, MemberIDs(backend, " maria ", False, "GARCIA", False, Nothing, Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub ReturnsNoMoreThanTheLimitInNameOrder()
        Using folder As BackendDataFolder = WriteParticipants(New BackendDataFolder)
            Dim backend As New ClinicBackendService(folder.Path, 3)

            Assert.Equal({6, 1, 5}, MemberIDs(backend, "%", True, "%", True, Nothing, Nothing))
        End Using
    End Sub

End Class
