Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A restriction of a participant's benefits.
    ''' </summary>
    Public Class cParticipantBenefitRestriction
        Inherits BusinessEntityBase

        ''' <summary>
        ''' Part_ID is set only by the second constructor or the setter, so after the parameterless
        ''' constructor it stays Guid.Empty until a loader assigns it.
        ''' </summary>
        Private _part_ID As Guid
        ''' <summary>
        ''' BeginDt and EndDt are both nullable, so either end of the restriction may be absent;
        ''' nothing in this class checks that BeginDt comes before EndDt.
        ''' </summary>
        Private _beginDt As DateTimeOffset?
        Private _endDt As DateTimeOffset?

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new restriction record of participant participantID.
        ''' </summary>
        Public Sub New(ByVal participantID As Guid, ByVal isNew As Boolean)
            ' isNew goes to the base class; the parameterless constructor has no MyBase.New call,
            ' so it runs BusinessEntityBase's parameterless constructor instead.
            MyBase.New(isNew)
            _part_ID = participantID
        End Sub

        Public Property Part_ID() As Guid
            Get
                Return _part_ID
            End Get
            Set(ByVal value As Guid)
                _part_ID = value
            End Set
        End Property

        Public Property BeginDt() As DateTimeOffset?
            Get
                Return _beginDt
            End Get
            Set(ByVal value As DateTimeOffset?)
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
