''' <summary>
''' View contract whose single member asks the view to refresh its data bindings.
''' </summary>
Public Interface IEndorserProxyHistory
    Sub SetBindingSource()
End Interface
