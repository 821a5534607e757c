Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A benefit issuance to a participant's EBT account, for a standard food issuance (SFI).
    ''' </summary>
    Public Class cParticipantEBTIssuance
        Inherits BusinessEntityBase

        ''' <summary>
        ''' SFI_ID links the issuance to its standard food issuance; no constructor sets it, so it
        ''' remains Guid.Empty until assigned.
        ''' </summary>
        Private _sFI_ID As Guid
        ''' <summary>
        ''' Each of the three dates (create, first use, last use) is held three ways: a
        ''' DateTimeOffset value, an AsSaved copy, and a date-only Date?. The class keeps them
        ''' independent, so setting CreateDt changes neither CreateDtAsSaved nor CreateDtDate.
        ''' </summary>
        Private _createDt As DateTimeOffset?
        ''' <summary>
        ''' The AsSaved copy changes only through its own setter; whatever loads or saves the record
        ''' must fill it, because nothing here copies CreateDt into it.
        ''' </summary>
        Private _createDtAsSaved As DateTimeOffset?
        ''' <summary>
        ''' The Date? form has no time of day or offset; any conversion from CreateDt, for example
        ''' taking CreateDt.Value.Date, is left to callers.
        ''' </summary>
        Private _createDtDate As Date?
        ''' <summary>
        ''' The first-use fields follow the same three-way pattern as the create fields, and all
        ''' three may be Nothing when no first use is held.
        ''' </summary>
        Private _firstUseDt As DateTimeOffset?
        Private _firstUseDtAsSaved As DateTimeOffset?
        Private _firstUseDtDate As Date?
        ''' <summary>
        ''' The last-use trio works the same way; no rule here requires LastUseDt to be on or after
        ''' FirstUseDt.
        ''' </summary>
        Private _lastUseDt As DateTimeOffset?
        Private _lastUseDtAsSaved As DateTimeOffset?
        Private _lastUseDtDate As Date?
        ''' <summary>
        ''' The food list starts as an empty ClientList, so a freshly constructed issuance never
        ''' returns Nothing from cParticipantEBTIssueFoodList and callers can add to it at once.
        ''' </summary>
        Private _cParticipantEBTIssueFoodList As New ClientList(Of cParticipantEBTIssueFood)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property SFI_ID() As Guid
            Get
                Return _sFI_ID
            End Get
            Set(ByVal value As Guid)
                _sFI_ID = value
            End Set
        End Property

        Public Property CreateDt() As DateTimeOffset?
            Get
                Return _createDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _createDt = value
            End Set
        End Property

        Public Property CreateDtAsSaved() As DateTimeOffset?
            Get
                Return _createDtAsSaved
            End Get
            Set(ByVal value As DateTimeOffset?)
                _createDtAsSaved = value
            End Set
        End Property

        Public Property CreateDtDate() As Date?
            Get
                Return _createDtDate
            End Get
            Set(ByVal value As Date?)
                _createDtDate = value
            End Set
        End Property

        Public Property FirstUseDt() As DateTimeOffset?
            Get
                Return _firstUseDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _firstUseDt = value
            End Set
        End Property

        Public Property FirstUseDtAsSaved() As DateTimeOffset?
            Get
                Return _firstUseDtAsSaved
            End Get
            Set(ByVal value As DateTimeOffset?)
                _firstUseDtAsSaved = value
            End Set
        End Property

        Public Property FirstUseDtDate() As Date?
            Get
                Return _firstUseDtDate
            End Get
            Set(ByVal value As Date?)
                _firstUseDtDate = value
            End Set
        End Property

        Public Property LastUseDt() As DateTimeOffset?
            Get
                Return _lastUseDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _lastUseDt = value
            End Set
        End Property

        Public Property LastUseDtAsSaved() As DateTimeOffset?
            Get
                Return _lastUseDtAsSaved
            End Get
            Set(ByVal value As DateTimeOffset?)
                _lastUseDtAsSaved = value
            End Set
        End Property

        Public Property LastUseDtDate() As Date?
            Get
                Return _lastUseDtDate
            End Get
            Set(ByVal value As Date?)
                _lastUseDtDate = value
            End Set
        End Property

        ''' <summary>
        ''' The property name matches the item type's name and starts with a lowercase c.
        ''' </summary>
        Public Property cParticipantEBTIssueFoodList() As ClientList(Of cParticipantEBTIssueFood)
            Get
                Return _cParticipantEBTIssueFoodList
            End Get
            Set(ByVal value As ClientList(Of cParticipantEBTIssueFood))
                ' Assigning Nothing stores a new empty list instead, so the list is never Nothing.
                ' A non-null list is stored as given, so the caller and this issuance then share
                ' that same list instance.
                _cParticipantEBTIssueFoodList = If(value, New ClientList(Of cParticipantEBTIssueFood))
            End Set
        End Property

    End Class

End Namespace
