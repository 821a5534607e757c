''' <summary>
''' View contract with one member: show an error message in the status bar.
''' </summary>
Public Interface IParticipantCategory
    Sub SetStatusBarError(ByVal errorMessage As String)
End Interface
