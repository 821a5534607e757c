Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The nutrition interview of an infant.
    ''' </summary>
    Public Class cInterviewInfant
        Inherits InfantChildInterview

        ''' <summary>
        ''' Initialised so the parameterless constructor leaves an empty, non-Nothing list.
        ''' </summary>
        Private _cInfantInterviewRiskList As New ClientList(Of cInfantInterviewRisk)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property cInfantInterviewRiskList() As ClientList(Of cInfantInterviewRisk)
            Get
                Return _cInfantInterviewRiskList
            End Get
            Set(ByVal value As ClientList(Of cInfantInterviewRisk))
                ' Nothing becomes a new empty list, so callers can enumerate without a null test.
                ' Code holding the previous list keeps a detached copy.
                _cInfantInterviewRiskList = If(value, New ClientList(Of cInfantInterviewRisk))
            End Set
        End Property

    End Class

End Namespace
