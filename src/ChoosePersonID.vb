' Shows the current family's member roster IDs in a grid and tracks the ID of the picked row. On
' OK it has the presenter store that ID on the current family member and remove the picked roster
' entry. The presenter is injected through the Presenter property and supplies the grid's data
' when the form loads.
#Region " Imports... "
Imports Microsoft.Practices.ObjectBuilder

#End Region

Public Class ChoosePersonID
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IChoosePersonID

#Region " Private Variables "

    Private _presenter As ChoosePersonIDPresenter = Nothing
    Private _currentID As Integer = 0

#End Region

#Region " Constructors "

    Public Sub New()
        InitializeComponent()
        ' Lets the form be hosted inside another container rather than standing as its own window.
        Me.TopLevel = False
    End Sub

#End Region

#Region " Private Methods "

#End Region

#Region " Constructor Injection "

    <CreateNew()> _
    Public WriteOnly Property Presenter() As ChoosePersonIDPresenter
        Set(ByVal value As ChoosePersonIDPresenter)
            _presenter = value
            ' Links the presenter back to this form so that it can act on its view.
            _presenter.View = Me
        End Set
    End Property

#End Region

#Region " Protected/Friend Methods "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' This method is called after the form has loaded
        _presenter.OnViewReady()
        MyBase.OnLoad(e)

        ' Reading FFIDsData here fetches and caches the roster, which RemoveFFID later depends on.
        Me.bsFFIDs.DataSource = Me._presenter.FFIDsData
        Me.grdResults.SetGridStyle()
    End Sub

#End Region

#Region " Control Event Handlers "

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Remove the Member Identifier setting
        If Me._currentID <> 0 Then
            ' The ID is stored before the removal; the popup closes only if the save reports
            ' success, and otherwise it stays open.
            Me._presenter.FFID = Me._currentID

            If Me._presenter.RemoveFFID(CType(Me.bsFFIDs.Current, ClinicServicesDataModule.Interface.BusinessEntities.Custom.cClinicRosterMember)) Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub grdResults_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdResults.CellContentClick
        ' Setting the currentID
        Try
            ' Takes the value of whichever cell was clicked; a value that cannot convert to
            ' Integer throws and leaves 0.
            Me._currentID = Me.grdResults.Item(e.ColumnIndex, e.RowIndex).Value
        Catch ex As Exception
            Me._currentID = 0
        End Try

        ' A nonzero Integer counts as True, so a cell holding 42 enables OK, while 0 disables it
        ' and shows the status message.
        If Me._currentID Then
            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
            Me.barBaseStatus.Text = "Please Reselect Person ID."
        End If
    End Sub

    Private Sub grdResults_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdResults.SelectionChanged
        ' Setting the currentID
        Try
            ' Always reads the first column of the current row; when no row is current the lookup
            ' throws and the ID falls back to 0.
            Me._currentID = Me.grdResults.Item(0, Me.grdResults.CurrentRow.Index).Value
        Catch ex As Exception
            Me._currentID = 0
        End Try

        If Me._currentID Then
            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
            Me.barBaseStatus.Text = "Please Reselect Person ID."
        End If
    End Sub


#End Region

End Class
