Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.WinForms

Namespace Infrastructure.Library.UI

    ''' <summary>
    ''' Puts each smart part (a control) in a window sized to it. A modal Show returns when the
    ''' window has closed. The window closes when the smart part is disposed; asked to close by the
    ''' user or through Close, it stays open while CanClose is False.
    ''' </summary>
    Public Class WindowWorkspace
        Implements IWorkspace

        Private _canClose As Boolean = True

        Private ReadOnly _windows As New Dictionary(Of System.Windows.Forms.Control, Form)
        Private ReadOnly _partGone As New HashSet(Of Form)

        Public Sub Show(ByVal smartPart As Object, ByVal smartPartInfo As ISmartPartInfo) Implements IWorkspace.Show
            Dim part As System.Windows.Forms.Control = CType(smartPart, System.Windows.Forms.Control)
            Dim info As WindowSmartPartInfo = TryCast(smartPartInfo, WindowSmartPartInfo)
            Dim window As New Form
            window.Text = If(smartPartInfo Is Nothing, String.Empty, smartPartInfo.Title)
            window.FormBorderStyle = FormBorderStyle.FixedDialog
            window.StartPosition = FormStartPosition.CenterScreen
            window.MaximizeBox = False
            window.MinimizeBox = False
            window.ShowInTaskbar = False
            window.ControlBox = info Is Nothing OrElse info.ControlBox
            window.ClientSize = part.Size
            part.Dock = DockStyle.Fill
            window.Controls.Add(part)
            part.Show()
            ' A smart part that is a form is one of the open forms, which ShowDialog disables while
            ' the dialog is up; the part is enabled again once its window loads.
            AddHandler window.Load, Sub(sender As Object, e As EventArgs) part.Enabled = True
            _windows(part) = window
            AddHandler part.Disposed, AddressOf PartDisposed
            AddHandler window.FormClosing, AddressOf WindowClosing
            AddHandler window.FormClosed, AddressOf WindowClosed
            If info IsNot Nothing AndAlso info.Modal Then
                window.ShowDialog()
                window.Dispose()
            Else
                window.Show()
            End If
        End Sub

        Public Sub Close(ByVal smartPart As Object) Implements IWorkspace.Close
            Dim part As System.Windows.Forms.Control = TryCast(smartPart, System.Windows.Forms.Control)
            Dim window As Form = Nothing
            If part IsNot Nothing AndAlso _windows.TryGetValue(part, window) Then
                window.Close()
            End If
        End Sub

        Public Property CanClose() As Boolean
            Get
                Return _canClose
            End Get
            Set(ByVal value As Boolean)
                _canClose = value
            End Set
        End Property

        Private Sub WindowClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
            If Not _canClose AndAlso Not _partGone.Contains(CType(sender, Form)) Then
                e.Cancel = True
            End If
        End Sub

        ''' <summary>
        ''' Takes the smart part out of the closed window, so disposing the window leaves the
        ''' smart part to its work item.
        ''' </summary>
        Private Sub WindowClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
            Dim window As Form = CType(sender, Form)
            For Each pair As KeyValuePair(Of System.Windows.Forms.Control, Form) In _windows.Where(Function(p) p.Value Is window).ToList()
                RemoveHandler pair.Key.Disposed, AddressOf PartDisposed
                window.Controls.Remove(pair.Key)
                _windows.Remove(pair.Key)
            Next
            _partGone.Remove(window)
            If Not window.Modal Then
                window.Dispose()
            End If
        End Sub

        Private Sub PartDisposed(ByVal sender As Object, ByVal e As EventArgs)
            Dim window As Form = Nothing
            If _windows.TryGetValue(CType(sender, System.Windows.Forms.Control), window) Then
                _partGone.Add(window)
                window.Close()
            End If
        End Sub

    End Class

End Namespace
