Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.ClinicServicesDataModule.Interface.Enumerations
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace ClinicServicesDataModule

    ''' <summary>
    ''' The clinic data module (see IClinicServicesDataModuleService): holds the loaded family and
    ''' the current member and participant, and carries the rules that fill new members and
    ''' participants, decide prematurity, build the care plan print request and apply the
    ''' eligibility check. It needs the system parameter and login services in the work item.
    ''' </summary>
    Public Class ClinicServicesDataModuleService
        Implements IClinicServicesDataModuleService

        Public Const HeadOfHouseholdLabelParameter As String = "ClinicServices.HeadofHouseholdLabelToUse"

        ''' <summary>
        ''' The head of household label when the state has not set one: the name the screens
        ''' themselves use for the role.
        ''' </summary>
        Public Const DefaultHeadOfHouseholdLabel As String = "Endorser"

        ''' <summary>
        ''' A birth before this many completed weeks of gestation is premature.
        ''' </summary>
        Public Const PrematureBeforeWeeks As Integer = 37

        ''' <summary>
        ''' Days of gestation at the expected delivery date (40 weeks).
        ''' </summary>
        Private Const FullTermDays As Integer = 280

        Private ReadOnly _systemParameterService As ISystemParameterService
        Private ReadOnly _loginService As ILoginService
        Private _dataset As New cBenefitFamilyDatasetEntity
        Private _currentFamilyMember As cFamilyMember
        Private _currentParticipant As cParticipant
        Private _eligibilityCheckActionTaken As Boolean?
        Private _eligibilityCheckIsEligible As Boolean?
        Private _currentEligibilityCheckType As EligibilityCheckType = EligibilityCheckType.None

        Public Sub New(<ServiceDependency()> ByVal systemParameterService As ISystemParameterService, _
                       <ServiceDependency()> ByVal loginService As ILoginService)
            _systemParameterService = systemParameterService
            _loginService = loginService
        End Sub

#Region "Loading"

        Public Sub LoadFamily(ByVal dataset As cBenefitFamilyDatasetEntity) Implements IClinicServicesDataModuleService.LoadFamily
            If dataset Is Nothing Then
                Throw New ArgumentNullException("dataset")
            End If
            If dataset.BenefitFamily Is Nothing Then
                Throw New ArgumentException("The family dataset holds no family.", "dataset")
            End If
            dataset.LinkChildren()
            dataset.AcceptOriginalValuesOfAll()
            _dataset = dataset
            _currentFamilyMember = Nothing
            _currentParticipant = Nothing
            _eligibilityCheckActionTaken = Nothing
            _eligibilityCheckIsEligible = Nothing
            _currentEligibilityCheckType = EligibilityCheckType.None
        End Sub

        Public Sub SelectFamilyMember(ByVal memberIndex As Integer) Implements IClinicServicesDataModuleService.SelectFamilyMember
            Dim family As cBenefitFamily = BenefitFamily
            If family Is Nothing Then
                Throw New InvalidOperationException("No family is loaded.")
            End If
            If memberIndex < 0 OrElse memberIndex >= family.cFamilyMemberList.Count Then
                Throw New ArgumentOutOfRangeException("memberIndex", memberIndex, "The family has " & family.cFamilyMemberList.Count.ToString() & " members.")
            End If
            _currentFamilyMember = family.cFamilyMemberList(memberIndex)
            _currentParticipant = _currentFamilyMember.cParticipantList.FirstOrDefault()
        End Sub

#End Region

#Region "The family and the current records"

        Public ReadOnly Property BenefitFamilyDatasetEntity() As cBenefitFamilyDatasetEntity Implements IClinicServicesDataModuleService.BenefitFamilyDatasetEntity
            Get
                Return _dataset
            End Get
        End Property

        Public ReadOnly Property BenefitFamily() As cBenefitFamily Implements IClinicServicesDataModuleService.BenefitFamily
            Get
                Return _dataset.BenefitFamily
            End Get
        End Property

        Public Property CurrentFamilyMember() As cFamilyMember Implements IClinicServicesDataModuleService.CurrentFamilyMember
            Get
                Return _currentFamilyMember
            End Get
            Set(ByVal value As cFamilyMember)
                If value IsNot _currentFamilyMember Then
                    _currentFamilyMember = value
                    ' The current participant always belongs to the current member.
                    _currentParticipant = If(value Is Nothing, Nothing, value.cParticipantList.FirstOrDefault())
                End If
            End Set
        End Property

        Public Property CurrentParticipant() As cParticipant Implements IClinicServicesDataModuleService.CurrentParticipant
            Get
                Return _currentParticipant
            End Get
            Set(ByVal value As cParticipant)
                _currentParticipant = value
            End Set
        End Property

        ''' <summary>
        ''' Taken from the family record on every read, so a family loaded later (or a clinic
        ''' changed on the family) is followed.
        ''' </summary>
        Public ReadOnly Property CurrentFamilyClinicID() As Guid Implements IClinicServicesDataModuleService.CurrentFamilyClinicID
            Get
                Dim family As cBenefitFamily = BenefitFamily
                If family Is Nothing Then
                    Return Guid.Empty
                End If
                Return family.Cln_ID
            End Get
        End Property

        Public ReadOnly Property Appointments() As ClientList(Of cAppointment) Implements IClinicServicesDataModuleService.Appointments
            Get
                Return _dataset.cAppointmentList
            End Get
        End Property

        Public ReadOnly Property SFIFoodItems() As ClientList(Of cSFIFoodItem) Implements IClinicServicesDataModuleService.SFIFoodItems
            Get
                Return _dataset.cSFIFoodItemList
            End Get
        End Property

        ''' <summary>
        ''' Read from the parameter on every call, like the screens' own label properties.
        ''' </summary>
        Public ReadOnly Property HeadOfHouseholdLabel() As String Implements IClinicServicesDataModuleService.HeadOfHouseholdLabel
            Get
                Dim parameter As cSystemParameter = _systemParameterService.GetSystemParameter(HeadOfHouseholdLabelParameter)
                If parameter Is Nothing OrElse String.IsNullOrWhiteSpace(parameter.CharacterValue) Then
                    Return DefaultHeadOfHouseholdLabel
                End If
                Return parameter.CharacterValue.Trim()
            End Get
        End Property

#End Region

#Region "Care plan print"

        Public ReadOnly Property CurrentCarePlanParticipantPrint() As CarePlanParticipantPrint Implements IClinicServicesDataModuleService.CurrentCarePlanParticipantPrint
            Get
                Dim print As New CarePlanParticipantPrint
                Dim participant As cParticipant = _currentParticipant
                If participant IsNot Nothing Then
                    print.ParticipantID = participant.ID
                End If
                print.LeftHeader = ParticipantHeader(participant)
                print.RightHeader = FamilyHeader(BenefitFamily)
                print.CurrentDate = Date.Today
                Return print
            End Get
        End Property

        ''' <summary>
        ''' "Participant: Ana Lopez (ID 1234)": the participant's name, with the member's roster
        ''' ID when it has one; an empty string without a participant.
        ''' </summary>
        Private Function ParticipantHeader(ByVal participant As cParticipant) As String
            If participant Is Nothing Then
                Return String.Empty
            End If
            Dim header As String = "Participant: " & participant.FullNameFirstNameFirst
            Dim member As cFamilyMember = participant.FamilyMember
            If member IsNot Nothing AndAlso member.FFMemberID <> 0 Then
                header &= " (ID " & member.FFMemberID.ToString() & ")"
            End If
            Return header
        End Function

        ''' <summary>
        ''' "Family ID: 100234, Parent/Guardian: Rosa Lopez": the family's roster ID when it has
        ''' one and its head of household (under the state's label) when it has one; an empty
        ''' string when there is neither.
        ''' </summary>
        Private Function FamilyHeader(ByVal family As cBenefitFamily) As String
            If family Is Nothing Then
                Return String.Empty
            End If
            Dim parts As New List(Of String)
            If family.FFFamilyID <> 0 Then
                parts.Add("Family ID: " & family.FFFamilyID.ToString())
            End If
            Dim head As cFamilyMember = family.Endorser
            If head IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(head.FullNameFirstNameFirst) Then
                parts.Add(HeadOfHouseholdLabel & ": " & head.FullNameFirstNameFirst)
            End If
            Return String.Join(", ", parts)
        End Function

#End Region

#Region "New members and participants"

        Public Sub InitializeMember(ByVal member As cFamilyMember) Implements IClinicServicesDataModuleService.InitializeMember
            If member Is Nothing Then
                Throw New ArgumentNullException("member")
            End If
            Dim family As cBenefitFamily = BenefitFamily
            If family IsNot Nothing Then
                ' The pop-up adds the member to the family before this call; linking gives the
                ' member its family (income families, endorser) from now on.
                family.LinkChildren()
            End If
            StampChange(member)
            member.AcceptOriginalValues()
        End Sub

        Public Sub InitializeParticipant(ByVal participant As cParticipant, ByVal member As cFamilyMember) Implements IClinicServicesDataModuleService.InitializeParticipant
            If participant Is Nothing Then
                Throw New ArgumentNullException("participant")
            End If
            If member Is Nothing Then
                Throw New ArgumentNullException("member")
            End If
            participant.FMem_ID = member.ID
            If BenefitFamily IsNot Nothing Then
                BenefitFamily.LinkChildren()
            End If

            ' An infant whose birth the family has recorded on a pregnancy starts with that
            ' pregnancy's mother, and with its expected delivery date as the expected birth date.
            Dim mother As cParticipant = Nothing
            Dim pregnancy As cPregnancy = BirthPregnancyOf(member, mother)
            If pregnancy IsNot Nothing Then
                participant.MomPart_ID = mother.ID
                participant.MomFullName = mother.FullNameFirstNameFirst
                If Not participant.ExpectedBirthDt.HasValue AndAlso pregnancy.ExpectedDeliveryDt.HasValue Then
                    participant.ExpectedBirthDt = pregnancy.ExpectedDeliveryDt
                    participant.ExpectedBirthDtDate = If(pregnancy.ExpectedDeliveryDtDate, pregnancy.ExpectedDeliveryDt.Value.Date)
                End If
            End If

            StampChange(participant)
            ' Taken last, so a later change of the expected birth date is seen as a change (the
            ' enrollment then moves the mother's pregnancy dates with it).
            participant.AcceptOriginalValues()
        End Sub

        ''' <summary>
        ''' The newest (by InsertDt) pregnancy of a current participant of the family whose infants
        ''' born include member, and that participant as mother; Nothing when there is none.
        ''' </summary>
        Private Function BirthPregnancyOf(ByVal member As cFamilyMember, ByRef mother As cParticipant) As cPregnancy
            mother = Nothing
            Dim family As cBenefitFamily = BenefitFamily
            If family Is Nothing OrElse member Is Nothing Then
                Return Nothing
            End If
            Dim found As cPregnancy = Nothing
            For Each part As cParticipant In family.CurrentParticipants
                For Each preg As cPregnancy In part.cPregnancyList
                    If preg.cInfantBornList.Any(Function(infant) infant.FmemId = member.ID) AndAlso _
                       (found Is Nothing OrElse preg.InsertDt > found.InsertDt) Then
                        found = preg
                        mother = part
                    End If
                Next
            Next
            Return found
        End Function

        Private Sub StampChange(ByVal member As cFamilyMember)
            member.ModifiedUserName = SignedOnStaffName()
            member.ModifiedDt = DateTimeOffset.Now
        End Sub

        Private Sub StampChange(ByVal participant As cParticipant)
            participant.ModifiedUserName = SignedOnStaffName()
            participant.ModifiedDt = DateTimeOffset.Now
        End Sub

        Private Function SignedOnStaffName() As String
            Return _loginService.GetUserName(_loginService.GetStfpID())
        End Function

#End Region

#Region "Prematurity"

        Public Sub DeterminePremature(ByVal participant As cParticipant) Implements IClinicServicesDataModuleService.DeterminePremature
            If participant Is Nothing Then
                Return
            End If
            Dim birthMeasure As cAnthro = participant.cAnthroList.FirstOrDefault(Function(anthro) anthro.BirthMeasureIn)
            If birthMeasure Is Nothing Then
                Return
            End If
            ' The dates have just changed, so they go before the gestation already recorded.
            Dim weeks As Decimal? = GestationAtBirth(participant)
            If Not weeks.HasValue Then
                weeks = birthMeasure.WeeksGestationNr
            End If
            birthMeasure.PrematureIn = IsPremature(weeks)
        End Sub

        Public Sub DeterminePremature(ByVal participant As cParticipant, ByVal anthro As cAnthro) Implements IClinicServicesDataModuleService.DeterminePremature
            If anthro Is Nothing Then
                Return
            End If
            ' The recorded gestation has just been rewritten, so it goes before the dates.
            Dim weeks As Decimal? = anthro.WeeksGestationNr
            If Not weeks.HasValue AndAlso participant IsNot Nothing Then
                weeks = GestationAtBirth(participant)
            End If
            anthro.PrematureIn = IsPremature(weeks)
        End Sub

        ''' <summary>
        ''' Weeks of gestation are held as weeks plus days in tenths (36.6 is 36 6/7 weeks), so
        ''' the whole part counts the completed weeks.
        ''' </summary>
        Private Shared Function IsPremature(ByVal weeks As Decimal?) As Boolean?
            If Not weeks.HasValue OrElse weeks.Value <= 0D Then
                Return Nothing
            End If
            Return Decimal.Truncate(weeks.Value) < PrematureBeforeWeeks
        End Function

        ''' <summary>
        ''' The gestation at birth, in weeks plus days in tenths: 40 weeks less the days the birth
        ''' came before the expected date (or plus the days after it). The expected date is the
        ''' participant's expected birth date, else the expected delivery date of the pregnancy
        ''' that recorded its birth. Nothing when the birth date or the expected date is unknown.
        ''' </summary>
        Private Function GestationAtBirth(ByVal participant As cParticipant) As Decimal?
            Dim born As Date? = participant.BirthDtDate
            Dim expected As Date? = participant.ExpectedBirthDtDate
            If Not expected.HasValue AndAlso participant.ExpectedBirthDt.HasValue Then
                expected = participant.ExpectedBirthDt.Value.Date
            End If
            If Not expected.HasValue Then
                Dim mother As cParticipant = Nothing
                Dim pregnancy As cPregnancy = BirthPregnancyOf(participant.FamilyMember, mother)
                If pregnancy IsNot Nothing AndAlso pregnancy.ExpectedDeliveryDt.HasValue Then
                    expected = If(pregnancy.ExpectedDeliveryDtDate, pregnancy.ExpectedDeliveryDt.Value.Date)
                End If
            End If
            If Not born.HasValue OrElse Not expected.HasValue Then
                Return Nothing
            End If
            Dim days As Integer = FullTermDays - CInt((expected.Value.Date - born.Value.Date).TotalDays)
            If days <= 0 Then
                Return Nothing
            End If
            Return CDec(days \ 7) + CDec(days Mod 7) / 10D
        End Function

#End Region

#Region "Eligibility check"

        Public Property EligibilityCheckActionTaken() As Boolean? Implements IClinicServicesDataModuleService.EligibilityCheckActionTaken
            Get
                Return _eligibilityCheckActionTaken
            End Get
            Set(ByVal value As Boolean?)
                _eligibilityCheckActionTaken = value
            End Set
        End Property

        Public Property EligibilityCheckIsEligible() As Boolean? Implements IClinicServicesDataModuleService.EligibilityCheckIsEligible
            Get
                Return _eligibilityCheckIsEligible
            End Get
            Set(ByVal value As Boolean?)
                _eligibilityCheckIsEligible = value
            End Set
        End Property

        Public Property CurrentEligibilityCheckType() As EligibilityCheckType Implements IClinicServicesDataModuleService.CurrentEligibilityCheckType
            Get
                Return _currentEligibilityCheckType
            End Get
            Set(ByVal value As EligibilityCheckType)
                _currentEligibilityCheckType = value
            End Set
        End Property

        Public Function CheckMemberEligibility(ByVal member As cFamilyMember) As Boolean Implements IClinicServicesDataModuleService.CheckMemberEligibility
            If member Is Nothing OrElse Not _eligibilityCheckIsEligible.HasValue Then
                Return False
            End If
            Dim eligible As Boolean = _eligibilityCheckIsEligible.Value
            If _currentEligibilityCheckType = EligibilityCheckType.CurrentBenefitParticipant AndAlso member.cParticipantList.Count > 0 Then
                ' The category step works on the member's first participant record.
                Dim participant As cParticipant = member.cParticipantList(0)
                If eligible Then
                    If member Is _currentFamilyMember Then
                        _currentParticipant = participant
                    End If
                ElseIf participant.IsNew Then
                    ' Never saved, so it is dropped rather than moved to the deleted list.
                    member.cParticipantList.Remove(participant)
                    If _currentParticipant Is participant Then
                        _currentParticipant = Nothing
                    End If
                End If
            End If
            _currentEligibilityCheckType = EligibilityCheckType.None
            Return eligible
        End Function

#End Region

    End Class

End Namespace
