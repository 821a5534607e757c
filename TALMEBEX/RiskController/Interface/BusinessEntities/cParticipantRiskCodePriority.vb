Namespace RiskController.Interface.BusinessEntities

    ''' <summary>
    ''' How a risk code weighs for one participant category (I, C, P, B, N). A risk keeps its
    ''' former rows with Status "I"; the row in force has Status "A".
    ''' </summary>
    Public Class cParticipantRiskCodePriority

        Private ReadOnly _participantTypeCd As String
        Private ReadOnly _status As String
        Private ReadOnly _highRiskIn As Boolean

        Friend Sub New(ByVal participantTypeCd As String, ByVal status As String, ByVal highRiskIn As Boolean)
            _participantTypeCd = participantTypeCd
            _status = status
            _highRiskIn = highRiskIn
        End Sub

        Public ReadOnly Property ParticipantTypeCd() As String
            Get
                Return _participantTypeCd
            End Get
        End Property

        Public ReadOnly Property Status() As String
            Get
                Return _status
            End Get
        End Property

        Public ReadOnly Property HighRiskIn() As Boolean
            Get
                Return _highRiskIn
            End Get
        End Property

    End Class

End Namespace
