Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A member of the family: name, birth date, roles (endorser, additional endorser, proxy) and
    ''' the member's participant record.
    ''' </summary>
    Public Class cFamilyMember
        Inherits BusinessEntityBase

        Private _benF_ID As Guid
        Private _fFMemberID As Integer
        Private _oldMemberID As String
        Private _firstName As String
        Private _middleName As String
        Private _lastName As String
        Private _lastNameSuffix As String
        Private _birthDt As DateTimeOffset?
        Private _birthDtDate As Date?
        Private _birthDtAsSaved As DateTimeOffset?
        Private _hideReasonCd As String
        Private _specialNeeds As String
        Private _parentGuardianIn As Boolean
        Private _parentGuardian2In As Boolean
        Private _proxyIn As Boolean
        Private _lastManualTypeCodeChange As String
        Private _hasSpecialPermission As Boolean
        Private _modifiedUserName As String
        Private _modifiedDt As DateTimeOffset?
        Private _isInEditMode As Boolean?
        Private _family As cBenefitFamily
        Private _cParticipantList As New ClientList(Of cParticipant)
        Private _cParticipantDeletedList As New ClientList(Of cParticipant)
        Private _cFMAliasList As New ClientList(Of cFMAlias)
        Private _cFMAliasDeletedList As New ClientList(Of cFMAlias)
        Private _cProxyEndorserApprovalList As New ClientList(Of cProxyEndorserApproval)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new member of family benefitFamilyID with a new ID, marked new.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal benefitFamilyID As Guid)
            MyBase.New(isNew)
            _benF_ID = benefitFamilyID
        End Sub

        Public Property FFMemberID() As Integer
            Get
                Return _fFMemberID
            End Get
            Set(ByVal value As Integer)
                _fFMemberID = value
            End Set
        End Property

        Public Property OldMemberID() As String
            Get
                Return _oldMemberID
            End Get
            Set(ByVal value As String)
                _oldMemberID = value
            End Set
        End Property

        <RequiredValueValidator(9001, "First Name"), StringLengthValidator(30, 9002, "First Name")>
        Public Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(ByVal value As String)
                _firstName = value
            End Set
        End Property

        <StringLengthValidator(30, 9002, "Middle Name")>
        Public Property MiddleName() As String
            Get
                Return _middleName
            End Get
            Set(ByVal value As String)
                _middleName = value
            End Set
        End Property

        <RequiredValueValidator(9001, "Last Name"), StringLengthValidator(30, 9002, "Last Name")>
        Public Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(ByVal value As String)
                _lastName = value
            End Set
        End Property

        <StringLengthValidator(10, 9002, "Suffix")>
        Public Property LastNameSuffix() As String
            Get
                Return _lastNameSuffix
            End Get
            Set(ByVal value As String)
                _lastNameSuffix = value
            End Set
        End Property

        Public Property BirthDt() As DateTimeOffset?
            Get
                Return _birthDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _birthDt = value
            End Set
        End Property

        ''' <summary>
        ''' The birth date as entered; BirthDt follows it (the date at midnight, offset zero, as
        ''' dates are stored), so the member's screens read the date entered from either.
        ''' </summary>
        <RequiredValueValidator(9001, "Date of Birth", UnlessTrue:="BirthDateOptional"), DateNotInFutureValidator(9024, "Date of Birth")>
        Public Property BirthDtDate() As Date?
            Get
                Return _birthDtDate
            End Get
            Set(ByVal value As Date?)
                _birthDtDate = value
                _birthDt = If(value.HasValue, New DateTimeOffset(value.Value.Date, TimeSpan.Zero), CType(Nothing, DateTimeOffset?))
            End Set
        End Property

        Public Property BirthDtAsSaved() As DateTimeOffset?
            Get
                Return _birthDtAsSaved
            End Get
            Set(ByVal value As DateTimeOffset?)
                _birthDtAsSaved = value
            End Set
        End Property

        Public Property HideReasonCd() As String
            Get
                Return _hideReasonCd
            End Get
            Set(ByVal value As String)
                _hideReasonCd = value
            End Set
        End Property

        <StringLengthValidator(255, 9002, "Special Needs")>
        Public Property SpecialNeeds() As String
            Get
                Return _specialNeeds
            End Get
            Set(ByVal value As String)
                _specialNeeds = value
            End Set
        End Property

        Public Property ParentGuardianIn() As Boolean
            Get
                Return _parentGuardianIn
            End Get
            Set(ByVal value As Boolean)
                _parentGuardianIn = value
            End Set
        End Property

        Public Property ParentGuardian2In() As Boolean
            Get
                Return _parentGuardian2In
            End Get
            Set(ByVal value As Boolean)
                _parentGuardian2In = value
            End Set
        End Property

        Public Property ProxyIn() As Boolean
            Get
                Return _proxyIn
            End Get
            Set(ByVal value As Boolean)
                _proxyIn = value
            End Set
        End Property

        Public Property LastManualTypeCodeChange() As String
            Get
                Return _lastManualTypeCodeChange
            End Get
            Set(ByVal value As String)
                _lastManualTypeCodeChange = value
            End Set
        End Property

        Public Property HasSpecialPermission() As Boolean
            Get
                Return _hasSpecialPermission
            End Get
            Set(ByVal value As Boolean)
                _hasSpecialPermission = value
            End Set
        End Property

        Public Property ModifiedUserName() As String
            Get
                Return _modifiedUserName
            End Get
            Set(ByVal value As String)
                _modifiedUserName = value
            End Set
        End Property

        Public Property ModifiedDt() As DateTimeOffset?
            Get
                Return _modifiedDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _modifiedDt = value
            End Set
        End Property

        ''' <summary>
        ''' True when the member is being edited rather than entered: by default a member that is
        ''' not new; the member pop-up sets it for the member it creates.
        ''' </summary>
        Public Property IsInEditMode() As Boolean
            Get
                Return If(_isInEditMode, Not IsNew)
            End Get
            Set(ByVal value As Boolean)
                _isInEditMode = value
            End Set
        End Property

        Public Property cParticipantList() As ClientList(Of cParticipant)
            Get
                Return _cParticipantList
            End Get
            Set(ByVal value As ClientList(Of cParticipant))
                _cParticipantList = If(value, New ClientList(Of cParticipant))
            End Set
        End Property

        Public Property cParticipantDeletedList() As ClientList(Of cParticipant)
            Get
                Return _cParticipantDeletedList
            End Get
            Set(ByVal value As ClientList(Of cParticipant))
                _cParticipantDeletedList = If(value, New ClientList(Of cParticipant))
            End Set
        End Property

        Public Property cFMAliasList() As ClientList(Of cFMAlias)
            Get
                Return _cFMAliasList
            End Get
            Set(ByVal value As ClientList(Of cFMAlias))
                _cFMAliasList = If(value, New ClientList(Of cFMAlias))
            End Set
        End Property

        Public Property cFMAliasDeletedList() As ClientList(Of cFMAlias)
            Get
                Return _cFMAliasDeletedList
            End Get
            Set(ByVal value As ClientList(Of cFMAlias))
                _cFMAliasDeletedList = If(value, New ClientList(Of cFMAlias))
            End Set
        End Property

        Public Property cProxyEndorserApprovalList() As ClientList(Of cProxyEndorserApproval)
            Get
                Return _cProxyEndorserApprovalList
            End Get
            Set(ByVal value As ClientList(Of cProxyEndorserApproval))
                _cProxyEndorserApprovalList = If(value, New ClientList(Of cProxyEndorserApproval))
            End Set
        End Property

        ''' <summary>
        ''' The family the member belongs to; Nothing until cBenefitFamily.LinkChildren links it.
        ''' </summary>
        Public ReadOnly Property Family() As cBenefitFamily
            Get
                Return _family
            End Get
        End Property

        ''' <summary>
        ''' Links the member to its family and its participant records to the member.
        ''' </summary>
        Friend Sub LinkTo(ByVal family As cBenefitFamily)
            _family = family
            For Each participant As cParticipant In _cParticipantList.Concat(_cParticipantDeletedList)
                participant.LinkTo(Me)
            Next
        End Sub

        ''' <summary>
        ''' First, middle and last name and suffix, trimmed and joined by single spaces; an empty
        ''' string when the member has no name yet.
        ''' </summary>
        Public ReadOnly Property FullNameFirstNameFirst() As String
            Get
                Return JoinName(_firstName, _middleName, _lastName, _lastNameSuffix)
            End Get
        End Property

        Friend Shared Function JoinName(ByVal ParamArray parts As String()) As String
            Return String.Join(" ", parts.Where(Function(part) Not String.IsNullOrWhiteSpace(part)).Select(Function(part) part.Trim()))
        End Function

        ''' <summary>
        ''' The birth date as entered (BirthDtDate), or else the date of the stored BirthDt.
        ''' </summary>
        Public ReadOnly Property DateOfBirth() As Date?
            Get
                If _birthDtDate.HasValue Then
                    Return _birthDtDate.Value.Date
                End If
                If _birthDt.HasValue Then
                    Return _birthDt.Value.Date
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Whole years of age today; 0 without a birth date.
        ''' </summary>
        Public ReadOnly Property AgeInYears() As Integer
            Get
                Return AgeCalculator.Years(DateOfBirth, Date.Today)
            End Get
        End Property

        ''' <summary>
        ''' Whole years of age at the end of last month, so that a birthday in the current month
        ''' does not count yet; 0 without a birth date.
        ''' </summary>
        Public ReadOnly Property AgeInYearsExcludingThisMonth() As Integer
            Get
                Dim endOfLastMonth As Date = New Date(Date.Today.Year, Date.Today.Month, 1).AddDays(-1)
                Return AgeCalculator.Years(DateOfBirth, endOfLastMonth)
            End Get
        End Property

        ''' <summary>
        ''' The newest member type period (latest BeginDt, the later in the list on a tie), ended
        ''' or not; Nothing when the member has none.
        ''' </summary>
        Public ReadOnly Property CurrentProxyEndorserApproval() As cProxyEndorserApproval
            Get
                Return Newest(_cProxyEndorserApprovalList)
            End Get
        End Property

        Private Shared Function Newest(ByVal approvals As IEnumerable(Of cProxyEndorserApproval)) As cProxyEndorserApproval
            Dim result As cProxyEndorserApproval = Nothing
            For Each approval As cProxyEndorserApproval In approvals
                If result Is Nothing OrElse approval.BeginDt >= result.BeginDt Then
                    result = approval
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' The member type code (ENDR, ADEN, PROX, INEN or INPX) of the newest period while that
        ''' period is open; an empty string when there is none or it has ended.
        ''' </summary>
        Public ReadOnly Property CurrentTypeCode() As String
            Get
                Dim current As cProxyEndorserApproval = CurrentProxyEndorserApproval
                If current Is Nothing OrElse Not current.IsOpen Then
                    Return String.Empty
                End If
                Return current.TypeCode
            End Get
        End Property

        ''' <summary>
        ''' The member type code of the newest period already saved (not new); an empty string
        ''' when there is none.
        ''' </summary>
        Public ReadOnly Property OriginalTypeCode() As String
            Get
                Dim saved As cProxyEndorserApproval = Newest(_cProxyEndorserApprovalList.Where(Function(approval) Not approval.IsNew))
                If saved Is Nothing Then
                    Return String.Empty
                End If
                Return saved.TypeCode
            End Get
        End Property

        ''' <summary>
        ''' The type last chosen by hand (LastManualTypeCodeChange), or else the original type.
        ''' </summary>
        Public ReadOnly Property OrigOrLastManTypeCode() As String
            Get
                If Not String.IsNullOrWhiteSpace(_lastManualTypeCodeChange) Then
                    Return _lastManualTypeCodeChange.Trim().ToUpperInvariant()
                End If
                Return OriginalTypeCode
            End Get
        End Property

        Public ReadOnly Property IsEndorser() As Boolean
            Get
                Return CurrentTypeCode = cProxyEndorserApproval.EndorserType
            End Get
        End Property

        Public ReadOnly Property IsAdditionalEndorser() As Boolean
            Get
                Return CurrentTypeCode = cProxyEndorserApproval.AdditionalEndorserType
            End Get
        End Property

        Public ReadOnly Property IsProxy() As Boolean
            Get
                Return CurrentTypeCode = cProxyEndorserApproval.ProxyType
            End Get
        End Property

        Public ReadOnly Property IsInactiveEndorser() As Boolean
            Get
                Return CurrentTypeCode = cProxyEndorserApproval.InactiveEndorserType
            End Get
        End Property

        Public ReadOnly Property IsInactiveProxy() As Boolean
            Get
                Return CurrentTypeCode = cProxyEndorserApproval.InactiveProxyType
            End Get
        End Property

        ''' <summary>
        ''' A proxy (by role flag or by type) needs no birth date.
        ''' </summary>
        Public ReadOnly Property BirthDateOptional() As Boolean
            Get
                Return _proxyIn OrElse IsProxy OrElse IsInactiveProxy
            End Get
        End Property

        ''' <summary>
        ''' Hide reason code of a member who has died.
        ''' </summary>
        Public Const DeceasedHideReason As String = "DECD"

        ''' <summary>
        ''' Hide reason code of a member who no longer lives with the family.
        ''' </summary>
        Public Const NoLongerWithFamilyHideReason As String = "MOVD"

        Public ReadOnly Property IsDeceased() As Boolean
            Get
                Return HasHideReason(DeceasedHideReason)
            End Get
        End Property

        Public ReadOnly Property IsNoLongerWithFamily() As Boolean
            Get
                Return HasHideReason(NoLongerWithFamilyHideReason)
            End Get
        End Property

        Private Function HasHideReason(ByVal code As String) As Boolean
            Return _hideReasonCd IsNot Nothing AndAlso String.Equals(_hideReasonCd.Trim(), code, StringComparison.OrdinalIgnoreCase)
        End Function

        Public ReadOnly Property IsParticipant() As Boolean
            Get
                Return _cParticipantList.Count > 0
            End Get
        End Property

        ''' <summary>
        ''' The member's participant record (the first of cParticipantList); Nothing for a member
        ''' who is not a participant.
        ''' </summary>
        Public ReadOnly Property Participant() As cParticipant
            Get
                Return _cParticipantList.FirstOrDefault()
            End Get
        End Property

        ''' <summary>
        ''' The participant record may be taken back while none of its applications has a
        ''' certification.
        ''' </summary>
        Public ReadOnly Property MakeNoParticipantEnable() As Boolean
            Get
                Dim record As cParticipant = Participant
                Return record IsNot Nothing AndAlso Not record.cApplicationList.Any(Function(application) application.cCertificationList.Count > 0)
            End Get
        End Property

        ''' <summary>
        ''' The member's own income family, as a foster child has: an income family of the family,
        ''' other than the endorser's, that is named after the member (name cut to 40 characters)
        ''' or keyed by its FFMemberID; an open one before an ended one, else the latest. Nothing
        ''' when there is none or the member is not linked to its family.
        ''' </summary>
        Public ReadOnly Property FosterIncomeFamily() As cIncomeFamily
            Get
                If _family Is Nothing Then
                    Return Nothing
                End If
                Dim endorserFamily As cIncomeFamily = _family.CurrentEndorserIncomeFamily
                Dim candidates As List(Of cIncomeFamily) = _family.cIncomeFamilyList.Where(Function(incomeFamily) incomeFamily IsNot endorserFamily AndAlso BelongsTo(incomeFamily)).ToList()
                Dim open As cIncomeFamily = candidates.FirstOrDefault(Function(incomeFamily) incomeFamily.IsOpen)
                If open IsNot Nothing Then
                    Return open
                End If
                Return candidates.OrderByDescending(Function(incomeFamily) incomeFamily.EffectiveDt).FirstOrDefault()
            End Get
        End Property

        ''' <summary>
        ''' True when the income family is named after this member or keyed by its FFMemberID.
        ''' </summary>
        Friend Function BelongsTo(ByVal incomeFamily As cIncomeFamily) As Boolean
            If incomeFamily.IsNamed(FullNameFirstNameFirst) Then
                Return True
            End If
            Return _fFMemberID <> 0 AndAlso incomeFamily.EconomicUnitNr = _fFMemberID
        End Function

        ''' <summary>
        ''' The time of the last change, in local time.
        ''' </summary>
        Public ReadOnly Property LocalModifiedDate() As Date?
            Get
                If _modifiedDt.HasValue Then
                    Return _modifiedDt.Value.LocalDateTime
                End If
                Return Nothing
            End Get
        End Property

    End Class

End Namespace
