Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The participants that a dual participant search found; the search grid binds to
    ''' cDualParticipantSearchList.
    ''' </summary>
    Public Class cDualParticipantSearchDatasetEntity

        Private ReadOnly _cDualParticipantSearchList As New ClientList(Of cDualParticipantSearch)

        Public ReadOnly Property cDualParticipantSearchList() As ClientList(Of cDualParticipantSearch)
            Get
                Return _cDualParticipantSearchList
            End Get
        End Property

    End Class

End Namespace
