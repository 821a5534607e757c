Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' One period in which a family member held a member type: ENDR endorser, ADEN additional
    ''' endorser, PROX proxy, INEN inactive endorser, INPX inactive proxy.
    ''' </summary>
    Public Class cProxyEndorserApproval
        Inherits BusinessEntityBase

        Private _fMem_ID As Guid
        Private _memberTypeCd As String
        Private _beginDt As DateTimeOffset
        Private _endDt As DateTimeOffset?

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new, open period of type memberTypeCode for member familyMemberID,
        ''' beginning now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal familyMemberID As Guid, ByVal memberTypeCode As String)
            MyBase.New(isNew)
            _fMem_ID = familyMemberID
            _memberTypeCd = memberTypeCode
            _beginDt = DateTimeOffset.Now
        End Sub

        Public Property FMem_ID() As Guid
            Get
                Return _fMem_ID
            End Get
            Set(ByVal value As Guid)
                _fMem_ID = value
            End Set
        End Property

        Public Property MemberTypeCd() As String
            Get
                Return _memberTypeCd
            End Get
            Set(ByVal value As String)
                _memberTypeCd = value
            End Set
        End Property

        Public Property BeginDt() As DateTimeOffset
            Get
                Return _beginDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _beginDt = value
            End Set
        End Property

        Public Property EndDt() As DateTimeOffset?
            Get
                Return _endDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _endDt = value
            End Set
        End Property

    End Class

End Namespace
