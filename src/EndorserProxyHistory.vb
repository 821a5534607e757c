' Shows the current family member and that member's proxy endorser approval history in a popup
' grid. The presenter is injected through the Presenter property and must be set before OnLoad
' runs. OnLoad binds two binding sources from the presenter's data and then styles the grid.
' Closing is handed to the presenter, which closes and disposes this view.
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Control
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder

<SmartPart()> _
Public Class EndorserProxyHistory
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IEndorserProxyHistory

    Private _presenter As EndorserProxyHistoryPresenter
    Private extBase As New WICExtender

#Region "Constructor"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        MyBase.TopLevel = False
    End Sub
#End Region

#Region "Load"
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        SetBindingSource()
        grdFamilyMemberHistory.SetGridStyle()
    End Sub
#End Region

#Region "Presenter"

    <CreateNew()> _
       Public WriteOnly Property Presenter() As EndorserProxyHistoryPresenter
        Set(ByVal value As EndorserProxyHistoryPresenter)
            _presenter = value
            ' The back-reference lets the presenter close and dispose this view later.
            _presenter.View = Me
        End Set
    End Property

#End Region

#Region "Bind Data to Controls"
#Region "Bind Data to Fields"
    Private Sub SetBindingSource() Implements IEndorserProxyHistory.SetBindingSource
        bsFamilyMember.DataSource = _presenter.FamilyMember
        ' Both sources are filled from the same FamilyMember read, so the header and the history
        ' grid show one member as of bind time.
        bsHistory.DataSource = _presenter.FamilyMember.cProxyEndorserApprovalList
    End Sub
#End Region

#End Region

#Region "Buttons"

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        _presenter.OnCloseView()
    End Sub

#End Region
End Class
