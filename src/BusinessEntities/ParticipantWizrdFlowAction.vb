' Lists the participant wizard flow actions, covering forward steps, back-navigation values and
' stopping the wizard.
Namespace BusinessEntities
Public Enum ParticipantWizrdFlowAction
    StopWizard
    MakeParticipant
    AssignCategory
    BackToMemberProxy
    CheckEligibility
    BackToDualParticipantSearch
    CreateApplication
    BackToCategory
    Enroll
    BackToApplication
End Enum
End Namespace
