Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface

Namespace Entities

    ''' <summary>
    ''' Results runs Enterprise Library validation on the entity and casts every result to
    ''' WICValidationResult, and Cast throws if any result is of another type. Message holds a code,
    ''' and Parameters(0) holds the field's display name.
    ''' </summary>
    Public Class ValidationTests

        Private Shared Function Results(Of T)(ByVal target As T) As List(Of WICValidationResult)
            Return Validation.Validate(Of T)(target).Cast(Of WICValidationResult)().ToList()
        End Function

        <Fact>
        Public Sub AMemberWithoutNamesOrBirthDateReportsEachAsRequired()
            Dim member As New cFamilyMember(True, Guid.NewGuid())

            Dim found As List(Of WICValidationResult) = Results(member)

            ' A member with nothing filled in gives three 9001 results, in the order first name,
            ' last name, date of birth.
            Assert.Equal({"9001", "9001", "9001"}, found.Select(Function(r) r.Message).ToArray())
            Assert.Equal({"First Name", "Last Name", "Date of Birth"}, found.Select(Function(r) CStr(r.Parameters(0))).ToArray())
        End Sub

        <Fact>
        Public Sub AProxyNeedsNoBirthDateButNoneMayBeInTheFuture()
            Dim member As New cFamilyMember(True, Guid.NewGuid())
            member.FirstName = "Ana"
            member.LastName = "Ruiz"
            member.ProxyIn = True
            ' With ProxyIn set, a missing birth date raises nothing, but a birth date of tomorrow
            ' gives a single 9024.
            Assert.Empty(Results(member))

            member.BirthDtDate = Date.Today.AddDays(1)
            Dim found As WICValidationResult = Results(member).Single()
            Assert.Equal("9024", found.Message)
            Assert.Equal("Date of Birth", CStr(found.Parameters(0)))
        End Sub

        <Fact>
        Public Sub ALongNameReportsItsLimit()
            Dim aliasName As New cFMAlias(True, Guid.NewGuid())
            aliasName.FirstName = New String("a"c, 31)
            aliasName.LastName = "Ruiz"

            Dim found As WICValidationResult = Results(aliasName).Single()

            Assert.Equal("9002", found.Message)
            ' Thirty-one characters exceed the first-name limit by one. The 9002 result carries
            ' the field name and the limit, 30.
            Assert.Equal(New Object() {"First Name", 30}, found.Parameters)
        End Sub

    End Class

End Namespace
