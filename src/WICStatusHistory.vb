' Popup smart part that lists the status records from every application of the current family
' member's first participant, newest first. The presenter is injected through the Presenter
' setter, which also points the presenter back at this form, so it must be set before the form
' loads. On load the presenter is readied first, then the base load runs, and then the participant
' and the flattened status list are bound and the grid is styled.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder
Imports System.Windows.Forms

<SmartPart()> _
Public Class WICStatusHistory
    Inherits BaseClass_Simple_Popup
    Implements IWICStatusHistory

    Private extBase As New Infrastructure.Control.WICExtender
    Private _presenter As WICStatusHistoryPresenter = Nothing
    ''' <summary>
    ''' ObjectBuilder builds a new presenter for this view, and the setter links the two in both
    ''' directions.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As WICStatusHistoryPresenter
        Set(ByVal value As WICStatusHistoryPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        '
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        '
        Me.InitializeComponent()

        ' With TopLevel off, the form can be hosted as a child control inside another container.
        Me.TopLevel = False

    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        _presenter.OnViewReady()
        MyBase.OnLoad(e)

        ' Binding runs after the base load, and grid styling runs after the data sources are set.
        Me.SetBindingSource()
        Me.grdStatusHistory.SetGridStyle()

    End Sub

    'Loop thru Participant's application to retrieve all Status to be should in grid
    Private Sub SetBindingSource() Implements IWICStatusHistory.SetBindingSource
        ' Only index 0 is shown, so the participant list must hold at least one entry.
        Me.bsParticipant.DataSource = _presenter.FamilyMember.cParticipantList(0)

        Dim status As New ClientList(Of cParticipantStatus)

        ' Statuses from every application are merged into one list; for example, two applications
        ' holding 2 and 3 statuses give 5 rows.
        For Each app As cApplication In _presenter.FamilyMember.cParticipantList.Item(0).cApplicationList
            For Each ws As cParticipantStatus In app.cParticipantStatusList
                status.Add(ws)
            Next
        Next

        ' When there are no statuses, bsStatus is not assigned here.
        If status.Count > 0 Then
            ' The newest RecordedDt comes first.
            status.SortList("RecordedDt", System.ComponentModel.ListSortDirection.Descending)
            Me.bsStatus.DataSource = status
        End If

    End Sub

    Private Sub SetStatusBarError(ByVal errorMessage As String) Implements IWICStatusHistory.SetStatusBarError
        Me.lblBaseStatus.Text = ""
        Me.lblBaseStatus.Text = errorMessage
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
