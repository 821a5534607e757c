Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A nutrition education completed by a participant: the counseling points covered and
    ''' pamphlets given.
    ''' </summary>
    Public Class cCompletedNtrEd
        Inherits BusinessEntityBase

        ''' <summary>
        ''' Set by the second constructor whether or not isNew is True; the parameterless
        ''' constructor leaves it Guid.Empty until the property is assigned.
        ''' </summary>
        Private _part_ID As Guid
        ''' <summary>
        ''' Only the isNew constructor stamps this. A loaded record keeps the default DateTimeOffset
        ''' until RecordedDt is set.
        ''' </summary>
        Private _recordedDt As DateTimeOffset
        ''' <summary>
        ''' No constructor sets this, so it stays Guid.Empty until LA_ID is assigned.
        ''' </summary>
        Private _lA_ID As Guid
        Private _highRiskFollowUpIn As Boolean
        Private _refusedIn As Boolean
        ''' <summary>
        ''' True only for a record made with isNew True. A loaded record starts False and depends on
        ''' the loader to set it.
        ''' </summary>
        Private _current As Boolean
        ''' <summary>
        ''' Both lists start empty, and their setters replace Nothing with a new empty list, so
        ''' callers can add to them or loop over them without a null check.
        ''' </summary>
        Private _cParticipantCounselingPointList As New ClientList(Of cParticipantCounselingPoint)
        Private _cParticipantPamphletList As New ClientList(Of cParticipantPamphlet)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new completed education of participant participantID, recorded now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal participantID As Guid)
            MyBase.New(isNew)
            ' Assigned before the isNew test, so a record built with isNew False still carries the
            ' participant.
            _part_ID = participantID
            If isNew Then
                ' DateTimeOffset.Now keeps the machine's local offset with the instant, not UTC.
                _recordedDt = DateTimeOffset.Now
                _current = True
            End If
        End Sub

        Public Property Part_ID() As Guid
            Get
                Return _part_ID
            End Get
            Set(ByVal value As Guid)
                _part_ID = value
            End Set
        End Property

        Public Property RecordedDt() As DateTimeOffset
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _recordedDt = value
            End Set
        End Property

        Public Property LA_ID() As Guid
            Get
                Return _lA_ID
            End Get
            Set(ByVal value As Guid)
                _lA_ID = value
            End Set
        End Property

        Public Property HighRiskFollowUpIn() As Boolean
            Get
                Return _highRiskFollowUpIn
            End Get
            Set(ByVal value As Boolean)
                _highRiskFollowUpIn = value
            End Set
        End Property

        Public Property RefusedIn() As Boolean
            Get
                Return _refusedIn
            End Get
            Set(ByVal value As Boolean)
                _refusedIn = value
            End Set
        End Property

        Public Property cParticipantCounselingPointList() As ClientList(Of cParticipantCounselingPoint)
            Get
                Return _cParticipantCounselingPointList
            End Get
            Set(ByVal value As ClientList(Of cParticipantCounselingPoint))
                ' Nothing becomes an empty list. Any other list is stored as the same instance, so
                ' later changes made through the caller's reference show up here too.
                _cParticipantCounselingPointList = If(value, New ClientList(Of cParticipantCounselingPoint))
            End Set
        End Property

        Public Property cParticipantPamphletList() As ClientList(Of cParticipantPamphlet)
            Get
                Return _cParticipantPamphletList
            End Get
            Set(ByVal value As ClientList(Of cParticipantPamphlet))
                _cParticipantPamphletList = If(value, New ClientList(Of cParticipantPamphlet))
            End Set
        End Property

        ''' <summary>
        ''' Marks the education of the current visit, which the copy takes; earlier education is
        ''' history. A new record is of the current visit.
        ''' </summary>
        Public Property Current() As Boolean
            Get
                Return _current
            End Get
            Set(ByVal value As Boolean)
                ' Nothing in this class clears Current on other records of the participant, so
                ' keeping a single current record is up to the caller.
                _current = value
            End Set
        End Property

    End Class

End Namespace
