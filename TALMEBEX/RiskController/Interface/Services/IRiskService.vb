Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.RiskController.Interface.BusinessEntities

Namespace RiskController.Interface.Services

    ''' <summary>
    ''' The nutrition risk codes a participant is assessed against.
    ''' </summary>
    Public Interface IRiskService

        ''' <summary>
        ''' The risk codes in code order (the order of the file), each with all its priority rows; with activeOnly True the
        ''' retired codes are left out. Each call builds a new list.
        ''' </summary>
        Function GetRisks(ByVal activeOnly As Boolean) As ClientList(Of cParticipantRiskCode)

    End Interface

End Namespace
