' Stand-in for Microsoft.Practices.CompositeUI (the Composite UI Application Block): work items
' with their services, items, smart parts, child work items, workspaces and state; the module
' initializer base and the controlled work item that runs a controller.

Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>
    ''' Marks a constructor parameter or property that the builder fills with the service of its
    ''' type, looked up from the work item the object is built in up to the root.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Parameter)> _
    Public NotInheritable Class ServiceDependencyAttribute
        Inherits Attribute
    End Class

    Public Class ServiceMissingException
        Inherits Exception
        Public Sub New(ByVal serviceType As Type)
            MyBase.New("The service " & serviceType.FullName & " is not available.")
        End Sub
    End Class

    ''' <summary>
    ''' A unit of work: the objects built in it, the services it offers to them and to its child
    ''' work items, its workspaces and its state.
    ''' </summary>
    Public Class WorkItem

        Private _parent As WorkItem
        Private ReadOnly _services As ServiceCollection
        Private ReadOnly _items As ManagedObjectCollection(Of Object)
        Private ReadOnly _smartParts As ManagedObjectCollection(Of Object)
        Private ReadOnly _workItems As ManagedObjectCollection(Of WorkItem)
        Private ReadOnly _workspaces As ManagedObjectCollection(Of IWorkspace)
        Private ReadOnly _state As New State
        Private _eventTopics As EventTopicCollection
        Private _running As Boolean

        Public Sub New()
            _services = New ServiceCollection(Me)
            _items = New ManagedObjectCollection(Of Object)(Me, Nothing)
            _smartParts = New ManagedObjectCollection(Of Object)(Me, Nothing)
            _workItems = New ManagedObjectCollection(Of WorkItem)(Me, Nothing)
            _workspaces = New ManagedObjectCollection(Of IWorkspace)(Me, Function(parent) parent.Workspaces)
            _services.Add(GetType(WorkItem), Me)
        End Sub

        Public ReadOnly Property Parent() As WorkItem
            Get
                Return _parent
            End Get
        End Property

        Public ReadOnly Property RootWorkItem() As WorkItem
            Get
                Dim root As WorkItem = Me
                While root._parent IsNot Nothing
                    root = root._parent
                End While
                Return root
            End Get
        End Property

        Public ReadOnly Property Services() As ServiceCollection
            Get
                Return _services
            End Get
        End Property

        Public ReadOnly Property Items() As ManagedObjectCollection(Of Object)
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property SmartParts() As ManagedObjectCollection(Of Object)
            Get
                Return _smartParts
            End Get
        End Property

        Public ReadOnly Property WorkItems() As ManagedObjectCollection(Of WorkItem)
            Get
                Return _workItems
            End Get
        End Property

        ''' <summary>
        ''' A workspace is found by name in this work item or any of its parents.
        ''' </summary>
        Public ReadOnly Property Workspaces() As ManagedObjectCollection(Of IWorkspace)
            Get
                Return _workspaces
            End Get
        End Property

        Public ReadOnly Property State() As State
            Get
                Return _state
            End Get
        End Property

        ''' <summary>
        ''' The event topics, shared by the whole tree of work items and held by the root.
        ''' </summary>
        Public ReadOnly Property EventTopics() As EventTopicCollection
            Get
                Dim root As WorkItem = RootWorkItem
                If root._eventTopics Is Nothing Then
                    root._eventTopics = New EventTopicCollection()
                End If
                Return root._eventTopics
            End Get
        End Property

        ''' <summary>
        ''' True from Run on. The event broker delivers topics only to subscribers in running work
        ''' items.
        ''' </summary>
        Public ReadOnly Property IsRunning() As Boolean
            Get
                Return _running
            End Get
        End Property

        Public Sub Run()
            _running = True
        End Sub

        Friend Sub SetParent(ByVal parent As WorkItem)
            _parent = parent
        End Sub

        ''' <summary>
        ''' Called by the builder once the work item is in its parent.
        ''' </summary>
        Protected Friend Overridable Sub OnBuiltUp()
        End Sub

    End Class

    ''' <summary>
    ''' A work item that builds a controller of type TController in itself when it is built.
    ''' </summary>
    Public Class ControlledWorkItem(Of TController)
        Inherits WorkItem

        Private _controller As TController

        Public ReadOnly Property Controller() As TController
            Get
                Return _controller
            End Get
        End Property

        Protected Friend Overrides Sub OnBuiltUp()
            MyBase.OnBuiltUp()
            _controller = Me.Items.AddNew(Of TController)()
        End Sub

    End Class

    ''' <summary>
    ''' Base of a module's initializer: the shell builds it in the root work item, then calls
    ''' AddServices and Load.
    ''' </summary>
    Public MustInherit Class ModuleInit

        Public Overridable Sub AddServices()
        End Sub

        Public Overridable Sub Load()
        End Sub

    End Class

    ''' <summary>
    ''' Named values kept by a work item. A key that was never set reads as Nothing.
    ''' </summary>
    Public Class State

        Private ReadOnly _values As New Dictionary(Of String, Object)

        Default Public Property Item(ByVal key As String) As Object
            Get
                Dim value As Object = Nothing
                _values.TryGetValue(key, value)
                Return value
            End Get
            Set(ByVal value As Object)
                _values(key) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The services of a work item, by the type they are registered as. Get looks in the parents
    ''' when this work item has none of the type.
    ''' </summary>
    Public Class ServiceCollection

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _services As New Dictionary(Of Type, Object)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub Add(ByVal registerAs As Type, ByVal service As Object)
            _services(registerAs) = service
        End Sub

        Public Sub Add(Of TService)(ByVal service As TService)
            Add(GetType(TService), service)
        End Sub

        Public Function AddNew(Of TService, TRegisterAs)() As TService
            Dim service As Object = Builder.Build(GetType(TService), _owner)
            Add(GetType(TRegisterAs), service)
            Return CType(service, TService)
        End Function

        Public Function [Get](ByVal serviceType As Type, ByVal ensureExists As Boolean) As Object
            Dim source As WorkItem = _owner
            While source IsNot Nothing
                Dim service As Object = Nothing
                If source.Services._services.TryGetValue(serviceType, service) Then
                    Return service
                End If
                source = source.Parent
            End While
            If ensureExists Then
                Throw New ServiceMissingException(serviceType)
            End If
            Return Nothing
        End Function

        Public Function [Get](Of TService)() As TService
            Return CType([Get](GetType(TService), False), TService)
        End Function

        Public Function [Get](Of TService)(ByVal ensureExists As Boolean) As TService
            Return CType([Get](GetType(TService), ensureExists), TService)
        End Function

    End Class

    ''' <summary>
    ''' Objects held by a work item under an ID. Objects added here are built up (their
    ''' dependencies injected and their events joined to the event broker); removing one takes its
    ''' events off the broker again.
    ''' </summary>
    Public Class ManagedObjectCollection(Of TItem)
        Implements IEnumerable(Of TItem)

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _inParent As Func(Of WorkItem, ManagedObjectCollection(Of TItem))
        Private ReadOnly _items As New List(Of KeyValuePair(Of String, TItem))

        ''' <param name="inParent">Where Item looks next when the ID is not here; Nothing to look here only.</param>
        Friend Sub New(ByVal owner As WorkItem, ByVal inParent As Func(Of WorkItem, ManagedObjectCollection(Of TItem)))
            _owner = owner
            _inParent = inParent
        End Sub

        Default Public ReadOnly Property Item(ByVal id As String) As TItem
            Get
                Dim index As Integer = IndexOfId(id)
                If index >= 0 Then
                    Return _items(index).Value
                End If
                If _inParent IsNot Nothing AndAlso _owner.Parent IsNot Nothing Then
                    Return _inParent(_owner.Parent).Item(id)
                End If
                Return Nothing
            End Get
        End Property

        Public Function Contains(ByVal id As String) As Boolean
            Return IndexOfId(id) >= 0
        End Function

        ''' <summary>
        ''' Adds an object that was made elsewhere and builds it up here.
        ''' </summary>
        Public Function Add(ByVal item As TItem, Optional ByVal id As String = Nothing) As TItem
            Store(item, id)
            Builder.BuildUp(item, _owner)
            Return item
        End Function

        Public Function AddNew(Of TTypeToBuild As TItem)(Optional ByVal id As String = Nothing) As TTypeToBuild
            Return CType(AddNew(GetType(TTypeToBuild), id), TTypeToBuild)
        End Function

        Public Function AddNew(ByVal typeToBuild As Type, Optional ByVal id As String = Nothing) As TItem
            Dim item As TItem = CType(Builder.Create(typeToBuild, _owner), TItem)
            Store(item, id)
            Builder.BuildUp(item, _owner)
            Return item
        End Function

        ''' <summary>
        ''' Removes the object; a value (a boxed number or date, copied on each read) is found by
        ''' equality.
        ''' </summary>
        Public Sub Remove(ByVal item As TItem)
            For index As Integer = 0 To _items.Count - 1
                Dim held As TItem = _items(index).Value
                If Object.ReferenceEquals(held, item) OrElse (held IsNot Nothing AndAlso held.GetType().IsValueType AndAlso held.Equals(item)) Then
                    _items.RemoveAt(index)
                    Builder.TearDown(item, _owner)
                    Return
                End If
            Next
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of TItem) Implements IEnumerable(Of TItem).GetEnumerator
            Return _items.Select(Function(pair) pair.Value).ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Private Sub Store(ByVal item As TItem, ByVal id As String)
            If String.IsNullOrEmpty(id) Then
                id = Guid.NewGuid().ToString()
            End If
            If IndexOfId(id) >= 0 Then
                Throw New ArgumentException("An object with the ID " & id & " is already in the collection.")
            End If
            _items.Add(New KeyValuePair(Of String, TItem)(id, item))
            Dim child As WorkItem = TryCast(item, WorkItem)
            If child IsNot Nothing Then
                child.SetParent(_owner)
            End If
        End Sub

        Private Function IndexOfId(ByVal id As String) As Integer
            Return _items.FindIndex(Function(pair) pair.Key = id)
        End Function

    End Class

End Namespace
