' A popup form that shows the current family member's participant record and that participant's
' retrieval history in a grid. A presenter is injected through the Presenter property, and its
' setter links the presenter back to this form as its view. On load, the presenter is told the
' view is ready, the base form loads, then the bindings are set and the grid is styled. When the
' family member has no participant, the name label is filled directly and the presenter posts an
' error to the status bar through SetStatusBarError. The grid's endorser header and column layout
' follow system parameters read through the presenter.
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Control
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.Services
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder
Imports Microsoft.Practices.EnterpriseLibrary.Validation

<SmartPart()> _
Public Class FamilyMemberHistory
    Inherits BaseClass_Simple_Popup
    Implements IFamilyMemberHistory
    Private extBase As New WICExtender
    Private _presenter As FamilyMemberHistoryPresenter = Nothing
    ''' <summary>
    ''' With TopLevel set to False, the form can be hosted inside another container instead of
    ''' opening as its own window.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.TopLevel = False

    End Sub

    ''' <summary>
    ''' _presenter must already be injected here, because it is dereferenced before anything else.
    ''' Bindings are set only after the base load has run.
    ''' </summary>
    Protected Overloads Overrides Sub OnLoad(ByVal e As System.EventArgs)
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        SetBindingSource()
        grdFamilyMemberHistory.SetGridStyle()

    End Sub

    ''' <summary>
    ''' ObjectBuilder builds a new presenter for this view. The setter hands the view back, so the
    ''' presenter's View calls reach this form.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As FamilyMemberHistoryPresenter
        Set(ByVal Value As FamilyMemberHistoryPresenter)
            _presenter = Value
            _presenter.View = Me
        End Set
    End Property
    ''' <summary>
    ''' Only the first participant in the list is bound, even if there are several.
    ''' </summary>
    Private Sub SetBindingSource() Implements IFamilyMemberHistory.SetBindingSource

        Dim ParticipantList As List(Of TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant) = _presenter.FamilyMember.cParticipantList

        If ParticipantList.Count > 0 Then
            bsParticipant.DataSource = ParticipantList(0)
            ' The retrieval list is sorted newest first by InsertDt before binding, so the latest
            ' retrieval appears at the top of the grid.
            ParticipantList(0).cParticipantRetrievalList.SortList("InsertDt", System.ComponentModel.ListSortDirection.Descending)
            bsRetreival.DataSource = ParticipantList(0).cParticipantRetrievalList
        Else
            ' The label's bindings are cleared first so that a data binding cannot replace the
            ' name written on the next line.
            lblNameData.DataBindings.Clear()
            lblNameData.Text = _presenter.FamilyMember.FullNameFirstNameFirst
            _presenter.GetErrorMessage()
        End If
        Dim headOfHousehold As String = _presenter.HeadOfHouseholdLabel
        ' When the parameter is missing or blank, the designer's header text is kept.
        If (Not String.IsNullOrWhiteSpace(headOfHousehold)) Then
            colEndorser.HeaderText = headOfHousehold
        End If
        ' The columns are chosen by position. Column 3 fills the width left by hiding column 4, so
        ' reordering the grid's columns would change which columns this affects.
        If (Not String.IsNullOrEmpty(_presenter.FoodBenefitDeliveryMethod)) AndAlso _presenter.FoodBenefitDeliveryMethod.Trim() = "FI" Then
            Me.grdFamilyMemberHistory.Columns(4).Visible = False
            Me.grdFamilyMemberHistory.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End If

    End Sub

    Private Sub SetStatusBarError(ByVal errorMessage As String) Implements IFamilyMemberHistory.SetStatusBarError
        Me.lblBaseStatus.Text = ""
        Me.lblBaseStatus.Text = errorMessage
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
