' Lets the user pick a family ID from a grid bound to the presenter's data and remove that family
' through the presenter. The grid handlers keep the selected ID in a field and enable OK only for
' a nonzero ID. OK passes that ID to the presenter and closes the form once removal succeeds.
Imports Microsoft.Practices.ObjectBuilder

Public Class ChooseFamilyID
    Implements IChooseFamilyID

#Region "Presenter"
    Private _presenter As ChooseFamilyIDPresenter = Nothing
    Private _currentID As Integer = 0
    Private _currentGridRow As Integer = 0

    Public Sub New()
        InitializeComponent()
        ' With TopLevel off, the form can be hosted inside a container instead of being shown as
        ' its own window.
        Me.TopLevel = False
    End Sub
    <CreateNew()> _
    Public WriteOnly Property Presenter() As ChooseFamilyIDPresenter
        Set(ByVal value As ChooseFamilyIDPresenter)
            Me._presenter = value
            ' Gives the presenter a reference back to this form so it can drive the view.
            Me._presenter.View = Me
        End Set
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The presenter is readied before the base OnLoad raises Load, and the grid is bound only
        ' afterwards, so FFIDsData is read from a prepared presenter.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        bsFFIDs.DataSource = _presenter.FFIDsData
        grdResults.SetGridStyle()
    End Sub
#End Region

#Region "Events"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If (_currentID <> 0) Then
            _presenter.FFID = _currentID
            ' Removal runs only when the binding source's current item has the same identifier as
            ' the grid selection. The form stays open if the removal returns False.
            If CType(bsFFIDs.Current, ClinicServicesDataModule.Interface.BusinessEntities.Custom.cClinicRosterFamily).FFFamilyID = _currentID AndAlso _
                _presenter.RemoveFFID(bsFFIDs.Current) Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub grdResults_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdResults.CellContentClick
        Try
            ' Takes the value of whichever cell was clicked; a value that cannot convert to
            ' Integer resets the ID to 0, which disables OK.
            _currentID = CType(grdResults.Item(e.ColumnIndex, e.RowIndex).Value, Integer)
        Catch ex As Exception
            _currentID = 0
        End Try

        If (_currentID <> 0) Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
            barBaseStatus.Text = "Please Reselect Family ID."
        End If
    End Sub

    Private Sub grdResults_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdResults.SelectionChanged
        Try
            ' Reads the first column of the current row; when there is no current row, the
            ' exception is caught and the ID becomes 0.
            _currentID = CType(grdResults.Item(0, grdResults.CurrentRow.Index).Value, Integer)
            _currentGridRow = grdResults.CurrentRow.Index
        Catch ex As Exception
            _currentID = 0
        End Try

        If (_currentID <> 0) Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
            barBaseStatus.Text = "Please Reselect Family ID."
        End If
    End Sub

#End Region

End Class
