Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Infrastructure.Interface

    ''' <summary>
    ''' Base of the presenters: the view it drives and the work item both were built in. The view
    ''' sets View from its injected Presenter property and calls OnViewReady once it has loaded.
    ''' </summary>
    Public MustInherit Class Presenter(Of TView)
        Implements IDisposable

        Private _view As TView
        Private _workItem As WorkItem
        Private _disposed As Boolean

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem
            Get
                Return _workItem
            End Get
            Set(ByVal value As WorkItem)
                _workItem = value
            End Set
        End Property

        Public Property View() As TView
            Get
                Return _view
            End Get
            Set(ByVal value As TView)
                _view = value
            End Set
        End Property

        ''' <summary>
        ''' Hook for the derived presenters, called when the view has loaded; the base has nothing
        ''' to prepare.
        ''' </summary>
        Public Overridable Sub OnViewReady()
        End Sub

        ''' <summary>
        ''' Closes the view in whichever workspace of this work item or its parents shows it.
        ''' </summary>
        Protected Sub CloseView()
            Dim current As WorkItem = _workItem
            While current IsNot Nothing
                For Each space As IWorkspace In current.Workspaces
                    space.Close(_view)
                Next
                current = current.Parent
            End While
        End Sub

        ''' <summary>
        ''' Takes the presenter out of its work item, which ends its event publications.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            If Not _disposed Then
                _disposed = True
                If _workItem IsNot Nothing Then
                    _workItem.Items.Remove(Me)
                End If
            End If
        End Sub

    End Class

End Namespace
