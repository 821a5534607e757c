''' <summary>
''' View contract for showing a status error and optionally disabling its search button.
''' </summary>
Public Interface IDualParticipantSearch
    Sub SetStatusBarError(ByVal errorMessage As String, ByVal disableSearchButton As Boolean)
End Interface
