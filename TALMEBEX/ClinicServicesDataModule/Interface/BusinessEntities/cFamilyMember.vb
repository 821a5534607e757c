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
        Private _cParticipantList As New ClientList(Of cParticipant)
        Private _cParticipantDeletedList As New ClientList(Of cParticipant)
        Private _cFMAliasList As New ClientList(Of cFMAlias)
        Private _cFMAliasDeletedList As New ClientList(Of cFMAlias)
        Private _cProxyEndorserApprovalList As New ClientList(Of cProxyEndorserApproval)
        Private _cProxyEndorserApprovalDeletedList As New ClientList(Of cProxyEndorserApproval)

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

        Public Property BenF_ID() As Guid
            Get
                Return _benF_ID
            End Get
            Set(ByVal value As Guid)
                _benF_ID = value
            End Set
        End Property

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

        Public Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(ByVal value As String)
                _firstName = value
            End Set
        End Property

        Public Property MiddleName() As String
            Get
                Return _middleName
            End Get
            Set(ByVal value As String)
                _middleName = value
            End Set
        End Property

        Public Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(ByVal value As String)
                _lastName = value
            End Set
        End Property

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

        Public Property BirthDtDate() As Date?
            Get
                Return _birthDtDate
            End Get
            Set(ByVal value As Date?)
                _birthDtDate = value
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

        Public Property cProxyEndorserApprovalDeletedList() As ClientList(Of cProxyEndorserApproval)
            Get
                Return _cProxyEndorserApprovalDeletedList
            End Get
            Set(ByVal value As ClientList(Of cProxyEndorserApproval))
                _cProxyEndorserApprovalDeletedList = If(value, New ClientList(Of cProxyEndorserApproval))
            End Set
        End Property

    End Class

End Namespace
