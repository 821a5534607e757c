Imports TALMEBEX.Infrastructure.Library.UI

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class WindowWorkspaceTests

    <Fact>
    Public Sub KeepsTheDialogOpenWhileCanCloseIsFalse()
        Dim space As New WindowWorkspace
        Dim part As New UserControl
        Dim openAfterRefusedClose As Boolean
        ' Show blocks while the dialog is open, so the close attempts run from a timer tick on the
        ' message loop.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   space.CanClose = False
                                   space.Close(part)
                                   openAfterRefusedClose = part.FindForm().Visible
                                   space.CanClose = True
                                   space.Close(part)
                               End Sub
        timer.Start()

        space.Show(part, New DialogSmartPartInfo)

        Assert.True(openAfterRefusedClose)
        ' The accepted close detaches the part from its dialog form.
        Assert.Null(part.Parent)
    End Sub

End Class
