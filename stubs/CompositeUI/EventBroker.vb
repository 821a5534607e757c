' Stand-in for Microsoft.Practices.CompositeUI.EventBroker: named event topics that join the events
' of built objects marked [EventPublication] to the methods marked [EventSubscription].

Imports System.Reflection

Namespace Microsoft.Practices.CompositeUI.EventBroker

    ''' <summary>
    ''' Which subscribers a publication reaches; every publication of this program reaches all.
    ''' </summary>
    Public Enum PublicationScope
        [Global]
    End Enum

    ''' <summary>
    ''' The thread a subscriber runs on. Topics are fired on the user interface thread here, so
    ''' both options call the subscriber on the publisher's thread.
    ''' </summary>
    Public Enum ThreadOption
        Publisher
        UserInterface
    End Enum

    <AttributeUsage(AttributeTargets.Event, AllowMultiple:=True)> _
    Public NotInheritable Class EventPublicationAttribute
        Inherits Attribute

        Private ReadOnly _topic As String

        Public Sub New(ByVal topic As String, ByVal scope As PublicationScope)
            _topic = topic
        End Sub

        Public ReadOnly Property Topic() As String
            Get
                Return _topic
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
                    found = New EventTopic()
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

        Private ReadOnly _subscriptions As New List(Of Subscription)
        Private ReadOnly _publications As New List(Of Publication)

        Friend Sub AddSubscription(ByVal subscriber As Object, ByVal method As MethodInfo, ByVal workItem As WorkItem)
            _subscriptions.Add(New Subscription With {.Subscriber = subscriber, .Method = method, .WorkItem = workItem})
        End Sub

        ''' <summary>
        ''' Adds a handler to the publisher's event that fires this topic.
        ''' </summary>
        Friend Sub AddPublication(ByVal publisher As Object, ByVal ev As EventInfo)
            Dim publication As New Publication With {.Publisher = publisher, .Event = ev, .Topic = Me}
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
        ''' Calls every subscriber whose work item is running, in the order they were joined, with
        ''' the sender and arguments given.
        ''' </summary>
        Public Sub Fire(ByVal sender As Object, ByVal e As EventArgs)
            For Each subscription As Subscription In _subscriptions.ToList()
                If subscription.WorkItem.IsRunning Then
                    Try
                        subscription.Method.Invoke(subscription.Subscriber, New Object() {sender, e})
                    Catch ex As TargetInvocationException
                        System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                    End Try
                End If
            Next
        End Sub

        Private Class Subscription
            Public Subscriber As Object
            Public Method As MethodInfo
            Public WorkItem As WorkItem
        End Class

        Private Class Publication
            Public Publisher As Object
            Public [Event] As EventInfo
            Public Topic As EventTopic
            Public Handler As [Delegate]

            Public Sub OnRaised(ByVal sender As Object, ByVal e As EventArgs)
                Topic.Fire(sender, e)
            End Sub
        End Class

    End Class

End Namespace
