Namespace Services.ClinicServices.BusinessObjects

    ''' <summary>
    ''' What the dual participant search returns: the participants found, no more than the back
    ''' end's limit of search results.
    ''' </summary>
    Public Class DualParticipantSearchDatasetEntity

        Private ReadOnly _dualParticipantSearches As New List(Of DualParticipantSearchEntity)

        Public ReadOnly Property DualParticipantSearches() As List(Of DualParticipantSearchEntity)
            Get
                Return _dualParticipantSearches
            End Get
        End Property

    End Class

End Namespace
