' Stand-in for Microsoft.Practices.ObjectBuilder: the attributes that tell the builder of
' WorkItem (Builder.vb) which constructor to call and which properties to fill with new objects.

Namespace Microsoft.Practices.ObjectBuilder

    ''' <summary>
    ''' Marks the constructor the builder calls when a class has more than one.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Constructor)> _
    Public NotInheritable Class InjectionConstructorAttribute
        Inherits Attribute
    End Class

    ''' <summary>
    ''' Marks a property or parameter that the builder fills with a newly built object of its type,
    ''' added to the items of the same work item.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Parameter)> _
    Public NotInheritable Class CreateNewAttribute
        Inherits Attribute
    End Class

End Namespace
