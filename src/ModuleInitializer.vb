' Registers this module's wizard-flow service and starts its controller when the composite UI
' loads the module. The participant service is added to the root work item, and a child work item
' then hosts and runs ModuleController.
Imports TALMEBEX.PopUpModule.Services
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.WinForms
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Interface

Public Class ModuleInitializer
    Inherits Microsoft.Practices.CompositeUI.ModuleInit

    Private _rootWorkItem As WorkItem

    <InjectionConstructor()> _
    Public Sub New( _
        <ServiceDependency()> ByVal rootWorkItem As WorkItem _
    )
        Me._rootWorkItem = rootWorkItem
    End Sub

    Public Overrides Sub Load()
        MyBase.Load()
        Dim controller As ControlledWorkItem(Of ModuleController)
        ' Building the controlled work item creates ModuleController inside it, which wires up the
        ' controller's event subscriptions before Run is called.
        controller = Me._rootWorkItem.WorkItems.AddNew(Of ControlledWorkItem(Of ModuleController))()
        controller.Controller.Run()

    End Sub


    Public Overrides Sub AddServices()

        ' Registered on the root work item, so the controller and its views resolve one shared
        ' instance.
        Me._rootWorkItem.Services.AddNew(Of BuildParticipantService, IBuildParticipantService)()

        MyBase.AddServices()
    End Sub


End Class
