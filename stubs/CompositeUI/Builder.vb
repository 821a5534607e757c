' Stand-in for the object builder of the Composite UI Application Block: makes objects through
' their injection constructor, fills their [ServiceDependency] and [CreateNew] properties, and
' joins their [EventPublication] events and [EventSubscription] methods to the event topics.

Imports System.Reflection
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.ObjectBuilder

Namespace Microsoft.Practices.CompositeUI

    Friend NotInheritable Class Builder

        Private Const Members As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Makes and builds up an object that is registered nowhere (a service).
        ''' </summary>
        Public Shared Function Build(ByVal typeToBuild As Type, ByVal workItem As WorkItem) As Object
            Dim item As Object = Create(typeToBuild, workItem)
            BuildUp(item, workItem)
            Return item
        End Function

        ''' <summary>
        ''' Calls the constructor marked [InjectionConstructor], else the only public one, else the
        ''' parameterless one, with each parameter resolved in the work item.
        ''' </summary>
        Public Shared Function Create(ByVal typeToBuild As Type, ByVal workItem As WorkItem) As Object
            Dim constructors As ConstructorInfo() = typeToBuild.GetConstructors()
            Dim chosen As ConstructorInfo = constructors.FirstOrDefault(Function(c) c.IsDefined(GetType(InjectionConstructorAttribute), False))
            If chosen Is Nothing AndAlso constructors.Length = 1 Then
                chosen = constructors(0)
            End If
            If chosen Is Nothing Then
                chosen = typeToBuild.GetConstructor(Type.EmptyTypes)
            End If
            If chosen Is Nothing Then
                Throw New InvalidOperationException("No constructor of " & typeToBuild.FullName & " can be used to build it.")
            End If
            Dim arguments As Object() = chosen.GetParameters().Select(Function(p) Resolve(p.ParameterType, p, workItem)).ToArray()
            Try
                Return chosen.Invoke(arguments)
            Catch ex As TargetInvocationException
                System.Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                Throw
            End Try
        End Function

        ''' <summary>
        ''' Fills the dependency properties, joins the events and lets a child work item finish.
        ''' </summary>
        Public Shared Sub BuildUp(ByVal item As Object, ByVal workItem As WorkItem)
            If item Is Nothing Then
                Return
            End If
            For Each prop As PropertyInfo In item.GetType().GetProperties(Members)
                If prop.CanWrite AndAlso (prop.IsDefined(GetType(ServiceDependencyAttribute), True) OrElse prop.IsDefined(GetType(CreateNewAttribute), True)) Then
                    prop.SetValue(item, Resolve(prop.PropertyType, prop, workItem), Nothing)
                End If
            Next
            Dim topics As EventTopicCollection = workItem.EventTopics
            For Each ev As EventInfo In item.GetType().GetEvents(Members)
                For Each publication As EventPublicationAttribute In ev.GetCustomAttributes(GetType(EventPublicationAttribute), True)
                    topics(publication.Topic).AddPublication(item, ev)
                Next
            Next
            For Each method As MethodInfo In item.GetType().GetMethods(Members)
                For Each subscription As EventSubscriptionAttribute In method.GetCustomAttributes(GetType(EventSubscriptionAttribute), True)
                    topics(subscription.Topic).AddSubscription(item, method, workItem)
                Next
            Next
            Dim child As WorkItem = TryCast(item, WorkItem)
            If child IsNot Nothing AndAlso child IsNot workItem Then
                child.OnBuiltUp()
            End If
        End Sub

        ''' <summary>
        ''' Takes an object's publications and subscriptions off the event topics.
        ''' </summary>
        Public Shared Sub TearDown(ByVal item As Object, ByVal workItem As WorkItem)
            If item IsNot Nothing Then
                workItem.EventTopics.RemoveAll(item)
            End If
        End Sub

        Private Shared Function Resolve(ByVal wanted As Type, ByVal member As ICustomAttributeProvider, ByVal workItem As WorkItem) As Object
            If member.IsDefined(GetType(CreateNewAttribute), True) Then
                Return workItem.Items.AddNew(wanted)
            End If
            Return workItem.Services.Get(wanted, True)
        End Function

    End Class

End Namespace
