' A popup view that shows the presenter's current participants in a grid, marks every one for
' copying, and on OK hands the still-marked participants to the presenter's CopyCompletedNtrEdus
' before closing; Cancel closes without copying.
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.Enumerations
Imports TALMEBEX.Infrastructure.Library.Helpers
Imports TALMEBEX.Infrastructure.Interface
Imports Microsoft.Practices.ObjectBuilder
Imports Microsoft.Practices.CompositeUI.SmartParts

<SmartPart()> _
Public Class CopyCompletedFamilyNtrnEdu
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements TALMEBEX.PopUpModule.ICopyCompletedFamilyNtrnEdu
    Private _presenter As CopyCompletedFamilyNtrnEduPresenter = Nothing

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Leaving the form non-top-level lets it be hosted inside another form, which OnLoad needs
        ' because it reaches Me.ParentForm.
        Me.TopLevel = False 'this is critical.
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' _presenter must already be injected through the Presenter property, and OnViewReady runs
        ' before the base OnLoad so the presenter is ready before Load handlers and the binding
        ' below read CurrentParticipants.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)

        bsParticipants.DataSource = _presenter.CurrentParticipants
        ' Hiding the host's control box leaves OK and Cancel as the ways out, so closing goes
        ' through the presenter.
        Me.ParentForm.ControlBox = False

        'Select all current participants for copying.
        For Each participant As cParticipant In bsParticipants.List
            participant.SelectedForCopying = True
        Next

        'set style for column headers on grid
        Dim oGridHeaderStyle As New DataGridViewCellStyle
        oGridHeaderStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        oGridHeaderStyle.BackColor = Color.MidnightBlue
        oGridHeaderStyle.Font = New Font("Tahoma", _
                                         8, _
                                         FontStyle.Bold, _
                                         GraphicsUnit.Point, _
                                         CType(0, Byte))
        oGridHeaderStyle.ForeColor = Color.WhiteSmoke
        oGridHeaderStyle.WrapMode = DataGridViewTriState.False
        grdParticipants.ColumnHeadersDefaultCellStyle = oGridHeaderStyle
    End Sub

    ''' <summary>
    ''' ObjectBuilder creates a new presenter and passes it in here, where the view also registers
    ''' itself with it.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As CopyCompletedFamilyNtrnEduPresenter
        Set(ByVal Value As CopyCompletedFamilyNtrnEduPresenter)
            _presenter = Value
            _presenter.View = Me
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _presenter.OnCloseView()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim parts As New ClientList(Of cParticipant)

        ' The loop reads SelectedForCopying from the bound objects, so any that are unmarked are
        ' left out; if none are marked, the copy is still called with an empty list.
        For Each participant As cParticipant In bsParticipants.List
            If participant.SelectedForCopying Then
                parts.Add(participant)
            End If
        Next

        _presenter.CopyCompletedNtrEdus(parts)
        _presenter.OnCloseView()
    End Sub

End Class
