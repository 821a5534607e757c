Namespace Infrastructure.Library.UI

    ''' <summary>
    ''' Shows a smart part as a modal dialog.
    ''' </summary>
    Public Class DialogSmartPartInfo
        Inherits Microsoft.Practices.CompositeUI.WinForms.WindowSmartPartInfo

        Public Sub New()
            Me.Modal = True
        End Sub

    End Class

End Namespace
