' Stand-in for Microsoft.Practices.CompositeUI.EventBroker: named event topics that join the events
' of built objects marked [EventPublication] to the methods marked [EventSubscription].

Imports System.Reflection

Namespace Microsoft.Practices.CompositeUI.EventBroker

    ''' <summary>
    ''' Which subscribers a publication reaches: all of them, those of the publisher's work item, or
    ''' those of that work item and its descendants.
    ''' </summary>
    Public Enum PublicationScope
        [Global]
        WorkItem
        Descendants
    End Enum

    ''' <summary>
    ''' The thread a subscriber runs on. Topics are fired on the user interface thread here, so
    ''' every option calls the subscriber on the publisher's thread.
    ''' </summary>
    Public Enum ThreadOption
        Publisher
        UserInterface
        Background
    End Enum

    <AttributeUsage(AttributeTargets.Event, AllowMultiple:=True)> _
    Public NotInheritable Class EventPublicationAttribute
        Inherits Attribute

        Private ReadOnly _topic As String
        Private ReadOnly _scope As PublicationScope

        Public Sub New(ByVal topic As String, ByVal scope As PublicationScope)
            _topic = topic
            _scope = scope
        End Sub

        Public ReadOnly Property Topic() As String
            Get
                Return _topic
            End Get
        End Property

        Public ReadOnly Property Scope() As PublicationScope
            Get
                Return _scope
            End Get
        End Property

    End Class

    <AttributeUsage(AttributeTargets.Method, AllowMultiple:=True)> _
    Public NotInheritable Class EventSubscriptionAttribute
        Inherits Attribute

        Private ReadOnly _topic As String
        Private _thread As ThreadOption = ThreadOption.Publisher

        Public Sub New(ByVal topic As String)
            _topic = topic
        End Sub

        Public ReadOnly Property Topic() As String
            Get
                Return _topic
            End Get
        End Property

        Public Property Thread() As ThreadOption
            Get
                Return _thread
            End Get
            Set(ByVal value As ThreadOption)
                _thread = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The topics of a tree of work items, made on first use of their name.
    ''' </summary>
    Public Class EventTopicCollection

        Private ReadOnly _topics As New Dictionary(Of String, EventTopic)

        Default Public ReadOnly Property Item(ByVal topic As String) As EventTopic
            Get
                Dim found As EventTopic = Nothing
                If Not _topics.TryGetValue(topic, found) Then
                    found = New EventTopic(topic)
                    _topics.Add(topic, found)
                End If
                Return found
            End Get
        End Property

        Friend Sub RemoveAll(ByVal item As Object)
            For Each topic As EventTopic In _topics.Values
                topic.Remove(item)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' One named topic: the events that publish it and the methods that subscribe to it.
    ''' </summary>
    Public Class EventTopic

        Private ReadOnly _name As String
        Private ReadOnly _subscriptions As New List(Of Subscription)
        Private ReadOnly _publications As New List(Of Publication)

        Friend Sub New(ByVal name As String)
            _name = name
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Friend Sub AddSubscription(ByVal subscriber As Object, ByVal method As MethodInfo, ByVal workItem As WorkItem)
            _subscriptions.Add(New Subscription With {.Subscriber = subscriber, .Method = method, .WorkItem = workItem})
        End Sub

        ''' <summary>
        ''' Adds a handler to the publisher's event that fires this topic in the event's scope.
        ''' </summary>
        Friend Sub AddPublication(ByVal publisher As Object, ByVal ev As EventInfo, ByVal workItem As WorkItem, ByVal scope As PublicationScope)
            Dim publication As New Publication With {.Publisher = publisher, .Event = ev, .Topic = Me, .WorkItem = workItem, .Scope = scope}
            publication.Handler = [Delegate].CreateDelegate(ev.EventHandlerType, publication, GetType(Publication).GetMethod("OnRaised"))
            ev.AddEventHandler(publisher, publication.Handler)
            _publications.Add(publication)
        End Sub

        Friend Sub Remove(ByVal item As Object)
            _subscriptions.RemoveAll(Function(s) s.Subscriber Is item)
            For Each publication As Publication In _publications.Where(Function(p) p.Publisher Is item).ToList()
                publication.Event.RemoveEventHandler(item, publication.Handler)
                _publications.Remove(publication)
            Next
        End Sub

        ''' <summary>
        ''' Calls every subscriber in scope whose work item is running, in the order they were
        ''' joined, with the sender and arguments given.
        ''' </summary>
        Public Sub Fire(ByVal sender As Object, ByVal e As EventArgs, ByVal workItem As WorkItem, ByVal scope As PublicationScope)
            For Each subscription As Subscription In _subscriptions.ToList()
                If subscription.WorkItem.IsRunning AndAlso InScope(subscription.WorkItem, workItem, scope) Then
                    Try
                        subscription.Method.Invoke(subscription.Subscriber, New Object() {sender, e})
                    Catch ex As TargetInvocationException
                        System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                    End Try
                End If
            Next
        End Sub

        Private Shared Function InScope(ByVal subscriberItem As WorkItem, ByVal publisherItem As WorkItem, ByVal scope As PublicationScope) As Boolean
            Select Case scope
                Case PublicationScope.WorkItem
                    Return subscriberItem Is publisherItem
                Case PublicationScope.Descendants
                    Dim current As WorkItem = subscriberItem
                    While current IsNot Nothing
                        If current Is publisherItem Then
                            Return True
                        End If
                        current = current.Parent
                    End While
                    Return False
                Case Else
                    Return True
            End Select
        End Function

        Private Class Subscription
            Public Subscriber As Object
            Public Method As MethodInfo
            Public WorkItem As WorkItem
        End Class

        Private Class Publication
            Public Publisher As Object
            Public [Event] As EventInfo
            Public Topic As EventTopic
            Public WorkItem As WorkItem
            Public Scope As PublicationScope
            Public Handler As [Delegate]

            Public Sub OnRaised(ByVal sender As Object, ByVal e As EventArgs)
                Topic.Fire(sender, e, WorkItem, Scope)
            End Sub
        End Class

    End Class

End Namespace
