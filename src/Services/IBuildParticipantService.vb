' Defines a service contract whose single read-write property holds the resulting participant
' wizard flow action.
Imports TALMEBEX.PopUpModule.BusinessEntities
Namespace Services

    Public Interface IBuildParticipantService
        Property ParticipantWizardFlowActionResult() As ParticipantWizrdFlowAction

    End Interface
End Namespace
