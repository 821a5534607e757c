Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Infrastructure.Interface

    ''' <summary>
    ''' Base of a module's controller, built in its own ControlledWorkItem.
    ''' </summary>
    Public MustInherit Class WorkItemController

        Private _workItem As WorkItem

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem
            Get
                Return _workItem
            End Get
            Set(ByVal value As WorkItem)
                _workItem = value
            End Set
        End Property

        ''' <summary>
        ''' Starts the controller's work item, from which on its event subscriptions take topics.
        ''' </summary>
        Public Overridable Sub Run()
            _workItem.Run()
        End Sub

        ''' <summary>
        ''' Builds a new view in the work item and shows it in the named workspace. A modal
        ''' workspace returns once the view's window has closed.
        ''' </summary>
        Protected Function ShowViewInWorkspace(Of TView)(ByVal info As ISmartPartInfo, ByVal workspaceName As String) As TView
            Dim view As TView = _workItem.SmartParts.AddNew(Of TView)()
            _workItem.Workspaces(workspaceName).Show(view, info)
            Return view
        End Function

    End Class

End Namespace
