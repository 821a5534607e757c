Imports TALMEBEX.Infrastructure.Interface

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The participant category from a date on: I infant, C child, P pregnant, B breastfeeding, N
    ''' not breastfeeding (codes stored four characters wide).
    ''' </summary>
    Public Class cParticipantType
        Inherits BusinessEntityBase

        Private _part_ID As Guid
        Private _participantTypeCD As String
        Private _effectiveDt As DateTimeOffset
        Private _insertStfpID As Guid

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new category record of participant participantID, effective now, marked new.
        ''' </summary>
        Public Sub New(ByVal participantID As Guid)
            MyBase.New(True)
            _part_ID = participantID
            _effectiveDt = DateTimeOffset.Now
        End Sub

        Public Property Part_ID() As Guid
            Get
                Return _part_ID
            End Get
            Set(ByVal value As Guid)
                _part_ID = value
            End Set
        End Property

        <RequiredValueValidator(9001, "Participant Category")>
        Public Property ParticipantTypeCD() As String
            Get
                Return _participantTypeCD
            End Get
            Set(ByVal value As String)
                _participantTypeCD = value
            End Set
        End Property

        <DateNotInFutureValidator(9024, "Participant Category Date")>
        Public Property EffectiveDt() As DateTimeOffset
            Get
                Return _effectiveDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _effectiveDt = value
            End Set
        End Property

        Public Property InsertStfpID() As Guid
            Get
                Return _insertStfpID
            End Get
            Set(ByVal value As Guid)
                _insertStfpID = value
            End Set
        End Property

        ''' <summary>
        ''' The category code (I, C, P, B or N) trimmed and in capitals; an empty string when
        ''' there is none.
        ''' </summary>
        Public ReadOnly Property Category() As String
            Get
                If _participantTypeCD Is Nothing Then
                    Return String.Empty
                End If
                Return _participantTypeCD.Trim().ToUpperInvariant()
            End Get
        End Property

    End Class

End Namespace
