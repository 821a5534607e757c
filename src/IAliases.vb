''' <summary>
''' Contract for a view that rebinds its data and shows status-bar errors.
''' </summary>
Public Interface IAliases
    Sub SetBindingSource()
    Sub SetStatusBarError(ByVal errorMessage As String)
End Interface
