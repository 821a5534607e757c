#Region " Imports... "
Imports Microsoft.Practices.ObjectBuilder

#End Region

''' <summary>
''' Pop-up listing the clinic's roster family identifiers. OK assigns the selected one to the
''' current family and saves the roster without it.
''' </summary>
Public Class ChooseFamilyID
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IChooseFamilyID

#Region " Private Variables "

    Private _presenter As ChooseFamilyIDPresenter = Nothing
    Private _currentID As Integer = 0
    Private _currentGridRow As Integer = 0
#End Region

#Region " Constructors "

    Public Sub New()
        InitializeComponent()
        ' A form with TopLevel off can be placed inside another container as a child control.
        Me.TopLevel = False
    End Sub

#End Region

#Region " Private Methods "

#End Region

#Region " Constructor Injection "

    ''' <summary>
    ''' ObjectBuilder builds a new presenter for each view and injects it here. The setter hands
    ''' this view back to it.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As ChooseFamilyIDPresenter
        Set(ByVal value As ChooseFamilyIDPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

#End Region

#Region " Protected/Friend Methods "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' This method is called after the form has loaded
        _presenter.OnViewReady()
        MyBase.OnLoad(e)

        ' FFIDsData fetches the roster again on every read and keeps it in the presenter.
        ' RemoveFFID works on that copy, so this read must come first.
        Me.bsFFIDs.DataSource = Me._presenter.FFIDsData
        Me.grdResults.SetGridStyle()
    End Sub

#End Region

#Region " Control Event Handlers "

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Remove the Family Identifier setting
        Me._presenter.FFID = Me._currentID

        ' Removal runs only when the binding source's current item has the same identifier as the
        ' grid selection. The family identifier has already been assigned above even if this check
        ' fails.
        If CType(Me.bsFFIDs.Current, ClinicServicesDataModule.Interface.BusinessEntities.Custom.cClinicRosterFamily).FFamilyID = Me._currentID Then
            ' The popup closes only when the save returns a result. Otherwise it stays open.
            If Me._presenter.RemoveFFID(CType(Me.bsFFIDs.Current, ClinicServicesDataModule.Interface.BusinessEntities.Custom.cClinicRosterFamily)) Then
                Me.Close()
            End If
        End If

    End Sub

    Private Sub grdResults_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdResults.CellContentClick
    End Sub

    Private Sub grdResults_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdResults.SelectionChanged
        ' Setting the currentID
        Try
            ' No current row, or a value that can't convert to Integer, throws and lands in Catch,
            ' leaving zero.
            Me._currentID = Me.grdResults.Item(0, Me.grdResults.CurrentRow.Index).Value
            Me._currentGridRow = Me.grdResults.CurrentRow.Index
        Catch ex As Exception
            Me._currentID = 0
        End Try

        ' A nonzero Integer tests True, so an identifier of zero can never be chosen.
        If Me._currentID Then
            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
            Me.barBaseStatus.Text = "Please Reselect Family ID."
        End If
    End Sub

#End Region

End Class
