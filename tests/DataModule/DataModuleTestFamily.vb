Imports TALMEBEX.ClinicServicesDataModule
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace DataModule

    ''' <summary>
    ''' A family as the shell loads it (records with IDs, not new): Rosa Lopez, parent/guardian
    ''' and participant, whose pregnancy recorded the birth of her infant Ana 30 days ago, four
    ''' weeks before its expected delivery date; Ana; and Luis, who is no participant.
    ''' </summary>
    Friend Class DataModuleTestFamily

        ''' <summary>
        ''' Ana was born 30 days ago and the expected delivery falls 28 days later, two days before
        ''' today, which gives the four weeks the prematurity tests use.
        ''' </summary>
        Public Shared ReadOnly InfantBorn As Date = Date.Today.AddDays(-30)
        Public Shared ReadOnly ExpectedDelivery As Date = InfantBorn.AddDays(28)
        ''' <summary>
        ''' The name SignedOnStaff returns for its staff ID, checked against ModifiedUserName.
        ''' </summary>
        Public Const StaffName As String = "Dana Whitfield"

        ''' <summary>
        ''' These records are public so tests can compare the service's results with them by
        ''' reference.
        ''' </summary>
        Public ReadOnly Dataset As New cBenefitFamilyDatasetEntity
        Public ReadOnly Family As New cBenefitFamily
        Public ReadOnly Mother As cFamilyMember
        Public ReadOnly MotherParticipant As New cParticipant
        Public ReadOnly Pregnancy As New cPregnancy
        Public ReadOnly Infant As cFamilyMember
        Public ReadOnly Other As cFamilyMember

        ''' <summary>
        ''' Every record gets a fresh Guid ID, so the family loads as saved records rather than new
        ''' ones.
        ''' </summary>
        Public Sub New()
            Family.ID = Guid.NewGuid()
            ' FFFamilyID 100234 and the FFMemberIDs given below appear in the care plan print
            ' headers.
            Family.FFFamilyID = 100234
            Family.Cln_ID = Guid.NewGuid()
            ' LoadFamily needs a family in cBenefitFamilyList and throws without one.
            Dataset.cBenefitFamilyList.Add(Family)

            ' Rosa is added first, so SelectFamilyMember(0) picks her; the three members make
            ' index 3 out of range.
            Mother = Member("Rosa", 501, Date.Today.AddYears(-24))
            ' ParentGuardianIn makes Rosa the parent/guardian named in the print's right header.
            Mother.ParentGuardianIn = True
            MotherParticipant.ID = Guid.NewGuid()
            ' FMem_ID ties the participant record to Rosa's member ID as well as its place in her
            ' list.
            MotherParticipant.FMem_ID = Mother.ID
            Mother.cParticipantList.Add(MotherParticipant)

            Infant = Member("Ana", 502, InfantBorn)
            ' Luis gets FFMemberID 0 and no participant record, so choosing him leaves no current
            ' participant.
            Other = Member("Luis", 0, Date.Today.AddYears(-30))

            Pregnancy.ID = Guid.NewGuid()
            ' Part_ID ties the pregnancy to Rosa's participant record.
            Pregnancy.Part_ID = MotherParticipant.ID
            ' Ana's expected birth date and the prematurity dates come from this when the infant
            ' has no date of her own.
            Pregnancy.ExpectedDeliveryDt = New DateTimeOffset(ExpectedDelivery)
            Pregnancy.InsertDt = DateTimeOffset.Now.AddMonths(-8)
            Dim born As New cInfantBorn
            born.ID = Guid.NewGuid()
            ' The infant-born row names Ana by member ID, which is what links her to Rosa as
            ' mother.
            born.FmemId = Infant.ID
            Pregnancy.cInfantBornList.Add(born)
            MotherParticipant.cPregnancyList.Add(Pregnancy)
        End Sub

        ''' <summary>
        ''' Each member has the last name Lopez, gets the same date in BirthDt and BirthDtDate, and
        ''' is added to Family in call order.
        ''' </summary>
        Private Function Member(ByVal firstName As String, ByVal ffMemberID As Integer, ByVal born As Date) As cFamilyMember
            Dim result As New cFamilyMember
            result.ID = Guid.NewGuid()
            result.FFMemberID = ffMemberID
            result.FirstName = firstName
            result.LastName = "Lopez"
            result.BirthDt = New DateTimeOffset(born)
            result.BirthDtDate = born
            Family.cFamilyMemberList.Add(result)
            Return result
        End Function

        ''' <summary>
        ''' A saved participant record of the infant with a birth measurement.
        ''' </summary>
        Public Function InfantParticipantWithBirthMeasure(ByRef birthMeasure As cAnthro) As cParticipant
            Dim participant As New cParticipant
            participant.ID = Guid.NewGuid()
            participant.FMem_ID = Infant.ID
            ' Handed back ByRef so the caller can read PrematureIn on the same object the
            ' participant holds.
            birthMeasure = New cAnthro
            birthMeasure.ID = Guid.NewGuid()
            birthMeasure.Part_ID = participant.ID
            ' BirthMeasureIn marks this as the measurement DeterminePremature(infant) sets when
            ' none is passed in.
            birthMeasure.BirthMeasureIn = True
            participant.cAnthroList.Add(birthMeasure)
            ' Adding it to Ana's list gives her a saved participant record beside any the tests
            ' make.
            Infant.cParticipantList.Add(participant)
            Return participant
        End Function

        ''' <summary>
        ''' The data module with this family loaded, the parameters of the reference data and
        ''' StaffName signed on.
        ''' </summary>
        Public Function LoadedService() As ClinicServicesDataModuleService
            ' The shipped SystemParameterService gives the head of household label from the
            ' reference data, and SignedOnStaff signs on StaffName.
            Dim service As New ClinicServicesDataModuleService(New SystemParameterController.SystemParameterService(), New SignedOnStaff())
            service.LoadFamily(Dataset)
            Return service
        End Function

    End Class

    ''' <summary>
    ''' StaffName signed on.
    ''' </summary>
    Friend Class SignedOnStaff
        Implements ILoginService

        ''' <summary>
        ''' Shared, so every SignedOnStaff instance reports the same staff ID.
        ''' </summary>
        Private Shared ReadOnly StaffID As Guid = Guid.NewGuid()

        Public Function GetSessionID() As Guid Implements ILoginService.GetSessionID
            Return Guid.Empty
        End Function

        Public Function GetStfpID() As Guid Implements ILoginService.GetStfpID
            Return StaffID
        End Function

        Public Function GetUserName(ByVal stfpId As Guid) As String Implements ILoginService.GetUserName
            ' Only the ID from GetStfpID gives a name; any other ID gives Nothing.
            Return If(stfpId = StaffID, DataModuleTestFamily.StaffName, Nothing)
        End Function

        Public Function GetUserApplicationSetting() As cUserApplicationSettings Implements ILoginService.GetUserApplicationSetting
            Return New cUserApplicationSettings
        End Function

    End Class

    ''' <summary>
    ''' A state that has set no system parameters.
    ''' </summary>
    Friend Class NoSystemParameters
        Implements ISystemParameterService

        Public Function GetSystemParameter(ByVal name As String) As cSystemParameter Implements ISystemParameterService.GetSystemParameter
            ' Nothing for every name, so callers take their defaults.
            Return Nothing
        End Function

    End Class

End Namespace
