' Stand-in for Microsoft.Practices.CompositeUI.SmartParts: the smart part marker, the information
' a workspace shows a smart part with, and the workspace contract.

Namespace Microsoft.Practices.CompositeUI.SmartParts

    ''' <summary>
    ''' Marks a view that a workspace can show.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Class)> _
    Public NotInheritable Class SmartPartAttribute
        Inherits Attribute
    End Class

    Public Interface ISmartPartInfo
        Property Title() As String
    End Interface

    Public Class SmartPartInfo
        Implements ISmartPartInfo

        Private _title As String = String.Empty

        Public Property Title() As String Implements ISmartPartInfo.Title
            Get
                Return _title
            End Get
            Set(ByVal value As String)
                _title = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Shows smart parts and closes them again. Close leaves a smart part this workspace does not
    ''' show alone.
    ''' </summary>
    Public Interface IWorkspace
        Sub Show(ByVal smartPart As Object, ByVal smartPartInfo As ISmartPartInfo)
        Sub Close(ByVal smartPart As Object)
    End Interface

End Namespace
