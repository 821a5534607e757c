Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A participant's care plan: goals and the system-supplied subjective, objective and
    ''' assessment summaries.
    ''' </summary>
    Public Class cParticipantCarePlan
        Inherits cTask

        ''' <summary>
        ''' Owning participant; it is Guid.Empty after the parameterless constructor until Part_ID
        ''' is assigned.
        ''' </summary>
        Private _part_ID As Guid
        ''' <summary>
        ''' The three system-supplied summaries have no defaults and stay Nothing until assigned, so
        ''' code that displays or joins them must handle Nothing.
        ''' </summary>
        Private _sSystemSupplied As String
        Private _oSystemSupplied As String
        Private _aSystemSupplied As String
        ''' <summary>
        ''' CounselingPoint, Pamphlet and Referral are single strings on the plan; nothing in this
        ''' class ties them to the separate counseling point, pamphlet or referral record classes.
        ''' </summary>
        Private _counselingPoint As String
        Private _pamphlet As String
        Private _referral As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new care plan of participant participantID, recorded now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal participantID As Guid)
            ' The argument order is isNew then participantID, the reverse of
            ' cParticipantBenefitRestriction's constructor; because the types differ, a swapped
            ' call fails to compile rather than storing wrong values.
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

        ''' <summary>
        ''' The setters here store the value as given, with no trimming or validation, so an empty
        ''' string and Nothing stay distinct.
        ''' </summary>
        Public Property SSystemSupplied() As String
            Get
                Return _sSystemSupplied
            End Get
            Set(ByVal value As String)
                _sSystemSupplied = value
            End Set
        End Property

        Public Property OSystemSupplied() As String
            Get
                Return _oSystemSupplied
            End Get
            Set(ByVal value As String)
                _oSystemSupplied = value
            End Set
        End Property

        Public Property ASystemSupplied() As String
            Get
                Return _aSystemSupplied
            End Get
            Set(ByVal value As String)
                _aSystemSupplied = value
            End Set
        End Property

        Public Property CounselingPoint() As String
            Get
                Return _counselingPoint
            End Get
            Set(ByVal value As String)
                _counselingPoint = value
            End Set
        End Property

        Public Property Pamphlet() As String
            Get
                Return _pamphlet
            End Get
            Set(ByVal value As String)
                _pamphlet = value
            End Set
        End Property

        Public Property Referral() As String
            Get
                Return _referral
            End Get
            Set(ByVal value As String)
                _referral = value
            End Set
        End Property

    End Class

End Namespace
