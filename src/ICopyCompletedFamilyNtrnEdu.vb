''' <summary>
''' The pop-up that copies a family care plan's nutrition education to the participants. Its
''' presenter only closes and disposes it.
''' </summary>
Public Interface ICopyCompletedFamilyNtrnEdu
End Interface
