Imports TALMEBEX.CodeController
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services

Public Class CodeServiceTests

    ''' <summary>
    ''' Keeps only the assigned codes, in list order, so a whole list can be checked with one
    ''' assertion.
    ''' </summary>
    Private Shared Function Codes(ByVal list As cCodeType) As String()
        Return list.cCodeList.Select(Function(code) code.AssignedCd).ToArray()
    End Function

    <Fact>
    Public Sub ListsHoldTheTypesCodesWithTheBlankAndRetiredOnesAsAsked()
        Dim service As New CodeService

        ' With no flags, type 1 gives these codes and no blank entry; for Sex, True adds a leading
        ' empty code and a third True drops the retired "U".
        Assert.Equal({"I", "C", "P", "B", "N"}, Codes(service.GetCodeList(1)))
        Assert.Equal({"", "F", "M", "O", "U"}, Codes(service.GetCodeList(enumCodeTypeKey.Sex, True)))
        Assert.Equal({"", "F", "M", "O"}, Codes(service.GetCodeList(enumCodeTypeKey.Sex, True, True)))
        ' A type key with no codes gives an empty list, not Nothing.
        Assert.Empty(service.GetCodeList(999, False, True).cCodeList)
    End Sub

    <Fact>
    Public Sub DescriptionMatchesAPaddedCodeAndIsEmptyForAMiss()
        Dim service As New CodeService

        ' The trailing space in "full " still matches; a miss or Nothing gives String.Empty, not
        ' an exception.
        Assert.Equal("Fully breastfeeding", service.GetCodeDescription(34, "full "))
        Assert.Equal(String.Empty, service.GetCodeDescription(34, "XXXX"))
        Assert.Equal(String.Empty, service.GetCodeDescription(34, Nothing))
    End Sub

End Class
