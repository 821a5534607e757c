Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Library.UI

''' <summary>
''' The start: does the host application's part around the pop-up module (see README.md).
''' </summary>
Public NotInheritable Class Program

    Private Sub New()
    End Sub

    <STAThread()> _
    Public Shared Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Dim root As WorkItem = CreateRootWorkItem()
    End Sub

    ''' <summary>
    ''' The root work item as the host application makes it: the "ModalWindows" workspace that the
    ''' pop-ups open in, and the work item started.
    ''' </summary>
    Public Shared Function CreateRootWorkItem() As WorkItem
        Dim root As New WorkItem
        root.Workspaces.Add(New WindowWorkspace, "ModalWindows")
        root.Run()
        Return root
    End Function

End Class
