''' <summary>
''' The roster family ID pop-up. Its presenter only closes and disposes it.
''' </summary>
Public Interface IChooseFamilyID
End Interface
