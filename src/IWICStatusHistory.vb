''' <summary>
''' Contract used by the status-history presenter: rebind data and show status errors.
''' </summary>
Public Interface IWICStatusHistory
    Sub SetBindingSource()
    Sub SetStatusBarError(ByVal errorMessage As String)
End Interface
