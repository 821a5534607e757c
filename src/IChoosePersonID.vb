''' <summary>
''' The roster member ID pop-up. Its presenter only closes and disposes it.
''' </summary>
Public Interface IChoosePersonID
End Interface
