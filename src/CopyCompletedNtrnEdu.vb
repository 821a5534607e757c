' A popup shows the presenter's participants in a grid with a checkbox column and hands the
' checked ones back to the presenter to copy. The presenter is injected through the Presenter
' property, which also links it back to this view. OnLoad relies on that link already being in
' place. Both buttons finish by asking the presenter to close the view.
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Service.IClinicService
Imports TALMEBEX.Service.SystemAdminCS
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports Microsoft.Practices.EnterpriseLibrary.Validation

<SmartPart()> _
Public Class CopyCompletedNtrnEdu
    Inherits Infrastructure.Layout.BaseClass_Simple_Popup

    Implements ICopyCompletedNtrnEdu
    Private _presenter As CopyCompletedNtrnEduPresenter = Nothing

#Region "Methods"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Clearing TopLevel lets the form be hosted inside another container instead of as its own
        ' window.
        Me.TopLevel = False
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' The presenter is notified before the grid binds to its CurrentParticipants below.
        _presenter.OnViewReady()

        MyBase.OnLoad(e)

        Me.bsParticipants.DataSource = _presenter.CurrentParticipants
        ' Binding through bsParticipants makes each row's DataBoundItem the matching cParticipant
        ' used in btnOK_Click.
        Me.grdNutritionEducation.DataSource = Me.bsParticipants

    End Sub

#End Region


#Region "Properties"
    <CreateNew()> _
    Public WriteOnly Property Presenter() As CopyCompletedNtrnEduPresenter Implements ICopyCompletedNtrnEdu.Presenter
        Set(ByVal value As CopyCompletedNtrnEduPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property


#End Region

#Region "Event Handlers"

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Unload this form
        _presenter.OnCloseView()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' If no row is checked, an empty list is still passed on before closing.
        Dim AcceptingList As New ClientList(Of cParticipant)
        For Each row As DataGridViewRow In Me.grdNutritionEducation.Rows
            ' Column 0 is the selection checkbox, and a cell holding Nothing converts to False, so
            ' that row is skipped.
            If CBool(row.Cells(0).Value) Then
                AcceptingList.Add(CType(row.DataBoundItem, cParticipant))
            End If
        Next

        'Pass the values to presenter
        _presenter.CopyCompletedNtrEdus(AcceptingList)

        'unload the dialog
        _presenter.OnCloseView()
    End Sub

#End Region

End Class
