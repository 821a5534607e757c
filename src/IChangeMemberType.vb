''' <summary>
''' View contract whose single member asks the view to refresh its data bindings.
''' </summary>
Public Interface IChangeMemberType
    Sub SetBindingSource()
End Interface
