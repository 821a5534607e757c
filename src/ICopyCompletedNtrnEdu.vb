''' <summary>
''' The pop-up that copies a completed nutrition education to other participants.
''' </summary>
Public Interface ICopyCompletedNtrnEdu
    WriteOnly Property Presenter() As CopyCompletedNtrnEduPresenter
End Interface
