' Holds the single wizard result that the dialogs write and ModuleController reads to decide which
' step comes next. It is registered once on the root work item, so all steps share one value.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.PopUpModule.BusinessEntities


Namespace Services
Public Class BuildParticipantService
    Implements IBuildParticipantService

    Private _workItem As WorkItem
    Private _participantWizardFlowActionResult As ParticipantWizrdFlowAction

    <InjectionConstructor()> _
    Public Sub New(<ServiceDependency()> ByVal rootWorkItem As WorkItem)
        Me._workItem = rootWorkItem
    End Sub

    ''' <summary>
    ''' Nothing resets the value between steps. Until a step sets it, it keeps the enum's default or
    ''' the last value written.
    ''' </summary>
    Public Property ParticipantWizardFlowActionResult() As ParticipantWizrdFlowAction Implements IBuildParticipantService.ParticipantWizardFlowActionResult
        Get
            Return Me._participantWizardFlowActionResult
        End Get
        Set(ByVal value As ParticipantWizrdFlowAction)
            Me._participantWizardFlowActionResult = value
        End Set
    End Property

End Class
End Namespace
