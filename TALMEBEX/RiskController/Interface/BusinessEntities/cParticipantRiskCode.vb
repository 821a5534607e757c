Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace RiskController.Interface.BusinessEntities

    ''' <summary>
    ''' A nutrition risk code and, per participant category, whether it counts as high risk.
    ''' </summary>
    Public Class cParticipantRiskCode

        Private ReadOnly _id As Guid
        Private ReadOnly _participantRiskCd As String
        Private ReadOnly _name As String
        Private ReadOnly _priorities As New ClientList(Of cParticipantRiskCodePriority)

        Friend Sub New(ByVal id As Guid, ByVal participantRiskCd As String, ByVal name As String)
            _id = id
            _participantRiskCd = participantRiskCd
            _name = name
        End Sub

        ''' <summary>
        ''' The ID that interview risk records keep (PRC_ID).
        ''' </summary>
        Public ReadOnly Property ID() As Guid
            Get
                Return _id
            End Get
        End Property

        ''' <summary>
        ''' The risk's number, e.g. "201".
        ''' </summary>
        Public ReadOnly Property ParticipantRiskCd() As String
            Get
                Return _participantRiskCd
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property cParticipantRiskCodePriorityList() As ClientList(Of cParticipantRiskCodePriority)
            Get
                Return _priorities
            End Get
        End Property

    End Class

End Namespace
