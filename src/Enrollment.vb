' A popup view that edits enrollment details for the first participant of a family member: sex,
' orientation, Hispanic origin, race, mother link and foster-care status. ObjectBuilder injects
' the presenter through the write-only Presenter property, and the setter also makes this form the
' presenter's View; OnLoad dereferences it immediately, so injection must happen before load.
' OnLoad fills the combos from presenter code lists and shifts the layout depending on which
' optional fields show. It also marks required labels, binds bsParticipant to the participant and
' ticks the race boxes. Edits return through bindings or handlers that call presenter methods, and
' SetStatusBarError shows errors and gates Finish.
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Public Class Enrollment
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IEnrollment

#Region "Variables"
    ''' <summary>
    ''' Marks labels as required through SetRequired; the marks are set and cleared throughout
    ''' loading, foster toggling and status updates.
    ''' </summary>
    Private extPopUpBase As New TALMEBEX.Infrastructure.Control.WICExtender
    Private _presenter As EnrollmentPresenter = Nothing
    ''' <summary>
    ''' Stays True until near the end of OnLoad, so ticking boxes in LoadRaces does not push race
    ''' changes to the presenter through updateRaces.
    ''' </summary>
    Private _isLoading As Boolean = True
#End Region

#Region "Constructor"
    Public Sub New()
        InitializeComponent()
        ' With TopLevel off, the form can be hosted as a child control inside another container.
        Me.TopLevel = False

    End Sub

#End Region

    Protected Overrides Sub OnLoad(e As EventArgs)
        ' Runs before the base load and before any presenter code list is read below.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        dtmChangedFoster.CanBeNull = True
        dtmEnteredFoster.CanBeNull = True
        cboSex.ValueMember = "AssignedCd"
        cboSex.DisplayMember = "LongDc"
        cboSex.MyList = _presenter.SexCodes.cCodeList
        cboSex.MyActiveList = _presenter.ActiveSexCodes.cCodeList
        ' OnPropertyChanged writes SexCode back as soon as the selection changes, instead of
        ' waiting for the control to validate.
        cboSex.DataBindings.Add(New Binding("SelectedValue", bsParticipant, "SexCode", True, DataSourceUpdateMode.OnPropertyChanged))

        cboHispanic.ValueMember = "AssignedCd"
        cboHispanic.DisplayMember = "LongDc"
        cboHispanic.DataSource = _presenter.YesNoCodes.cCodeList

        ' One flag decides whether the orientation combo and both "other" text boxes are shown,
        ' bound and laid out.
        Dim IsSOGINeeded As Boolean = _presenter.SOGIEnabled

        lblOrientation.Visible = IsSOGINeeded
        cboOrientation.Visible = IsSOGINeeded
        txtSexOther.Visible = IsSOGINeeded
        txtOrientOther.Visible = IsSOGINeeded

        If IsSOGINeeded Then
            ' Whether orientation is required is read once from the participant at load time and
            ' is not recalculated anywhere in this view.
            extPopUpBase.SetRequired(lblOrientation, _presenter.FamilyMember.cParticipantList(0).OrientationNeeded)

            cboOrientation.ValueMember = "AssignedCd"
            cboOrientation.DisplayMember = "LongDc"
            cboOrientation.MyList = _presenter.OrientationCodes.cCodeList
            cboOrientation.MyActiveList = _presenter.ActiveOrientationCodes.cCodeList
            cboOrientation.DataBindings.Add(New Binding("SelectedValue", bsParticipant, "OrientationCode", True, DataSourceUpdateMode.OnPropertyChanged))

            txtSexOther.DataBindings.Add(New Binding("Text", bsParticipant, "OtherGender", True))
            txtOrientOther.DataBindings.Add(New Binding("Text", bsParticipant, "OtherOrientation", True))
            ' Enabled states are bound to participant flags, so each field turns on or off as the
            ' underlying data changes.
            cboOrientation.DataBindings.Add(New Binding("Enabled", bsParticipant, "OrientationNeeded", True))
            txtSexOther.DataBindings.Add(New Binding("Enabled", bsParticipant, "SexOtherNeeded", True))
            txtOrientOther.DataBindings.Add(New Binding("Enabled", bsParticipant, "OrientationOtherNeeded", True))

            ' With the orientation row shown, the Hispanic and mother rows sit 26 pixels lower
            ' (132 and 156 instead of 106 and 130), and the race group moves from 106 down to 128.
            lblHispanic.Location = New Point(5, 132)

            cboHispanic.Location = New Point(107, 132)

            lblMother.Location = New Point(5, 156)

            cboMother.Location = New Point(107, 156)

            grpRace.Location = New Point(300, 128)
        Else

            lblHispanic.Location = New Point(5, 106)

            cboHispanic.Location = New Point(107, 106)

            lblMother.Location = New Point(5, 130)

            cboMother.Location = New Point(107, 130)

            grpRace.Location = New Point(300, 106)
        End If

        If _presenter.MENAIn Then
            chkMENA.Visible = True
        Else
            chkMENA.Visible = False
            ' The hidden box is collapsed, then each race box moves up one slot. Each assignment
            ' reads its source Top before that Top is overwritten, so the order Hawaiian, Indian,
            ' Asian, Black must be kept. The group then shrinks to 310x97.
            chkMENA.Height = 0
            chkMENA.Width = 0

            chkHawaiian.Top = chkIndian.Top
            chkIndian.Top = chkAsian.Top
            chkAsian.Top = chkBlack.Top
            chkBlack.Top = chkMENA.Top
            grpRace.Size = New Size(310, 97)
        End If

        cboMother.ValueMember = "ID"
        cboMother.DisplayMember = "MothersName"
        cboMother.DataSource = _presenter.MothersNames

        extPopUpBase.SetRequired(lblSex, True)

        ' The mother is required for infants, and for children under 24 months, unless the
        ' application type is pre-certified or VOC; an 18-month-old on an ordinary application
        ' needs one, a 30-month-old does not.
        If _presenter.FamilyMember.cParticipantList(0).IsInfant AndAlso Not _presenter.FamilyMember.cParticipantList(0).IsPreCertifiedApplicationType AndAlso Not _presenter.FamilyMember.cParticipantList(0).IsVOCApplicationType Then
            extPopUpBase.SetRequired(lblMother, True)
        ElseIf _presenter.FamilyMember.cParticipantList(0).IsChild AndAlso _presenter.FamilyMember.cParticipantList(0).AgeInMonths < 24 AndAlso Not _presenter.FamilyMember.cParticipantList(0).IsPreCertifiedApplicationType AndAlso Not _presenter.FamilyMember.cParticipantList(0).IsVOCApplicationType Then
            extPopUpBase.SetRequired(lblMother, True)
        End If

        ' The asterisk and red colour added here are removed again by EnableControls in view-only
        ' mode.
        If Not (_presenter.FamilyMember.cParticipantList(0).IsPreCertifiedApplicationType OrElse _presenter.FamilyMember.cParticipantList(0).IsVOCApplicationType) Then
            grpRace.ForeColor = Color.Red
            grpRace.Text = "*" & grpRace.Text
            extPopUpBase.SetRequired(lblHispanic, True)
        End If

        ' A year-based check at load; SetStatusBarError later sets the same combo by months,
        ' enabling it below 24 and disabling it from 24.
        If _presenter.FamilyMember.cParticipantList(0).AgeInYears > 2 Then
            cboMother.Enabled = False
        End If

        ' Foster controls are locked when the data has no endorser or the member is any kind of
        ' endorser. An existing foster child gets the group enabled with both dates required and
        ' only "not foster" available. Otherwise the buttons keep their designer states.
        If _presenter.Data.Endorser Is Nothing OrElse _presenter.FamilyMember.IsEndorser OrElse _presenter.FamilyMember.IsAdditionalEndorser OrElse _presenter.FamilyMember.IsInactiveEndorser Then
            btnNotFoster.Enabled = False
            btnMakeFoster.Enabled = False
            grpFosterCare.Enabled = False
            extPopUpBase.SetRequired(lblEnterFosterCareDate, False)
            extPopUpBase.SetRequired(lblChangedFosterFamily, False)
        ElseIf _presenter.FamilyMember.cParticipantList(0).FosterChildIn Then
            btnNotFoster.Enabled = True
            btnMakeFoster.Enabled = False
            grpFosterCare.Enabled = True
            extPopUpBase.SetRequired(lblEnterFosterCareDate, True)
            extPopUpBase.SetRequired(lblChangedFosterFamily, True)
        End If

        ' Binding happens after the combo bindings above exist, and before LoadRaces so the
        ' participant is already the data source.
        SetBindingSource()
        LoadRaces()

        ' Validates once with the data in place, before edits are allowed.
        _presenter.Validate()

        ' In edit mode Finish becomes Close and takes over the space left by the hidden Back
        ' button.
        If _presenter.FamilyMember.IsInEditMode Then
            btnFinish.Text = "&Close"
            btnFinish.Location = New Point(244, 325)
            btnBack.Visible = False
        End If

        _isLoading = False

        ' Runs last so that, in view-only mode, it overrides every enabled state and required mark
        ' set above.
        EnableControls(_presenter.ViewLevel)


    End Sub

    ''' <summary>
    ''' Maps trimmed race codes to check boxes, ignoring blank or unmatched codes. The extra box is
    ''' enabled only when White is present, and ticked only if the participant's MENAIn flag is set.
    ''' </summary>
    Private Sub LoadRaces()
        Dim hasWhite As Boolean = False
        For Each curRace As cParticipantRace In _presenter.FamilyMember.cParticipantList(0).cParticipantRaceList
            If Not String.IsNullOrEmpty(curRace.RaceCd) Then
                If curRace.RaceCd.Trim = "05" Then
                    chkWhite.Checked = True
                    hasWhite = True
                ElseIf curRace.RaceCd.Trim = "01" Then
                    chkIndian.Checked = True
                ElseIf curRace.RaceCd.Trim = "04" Then
                    chkHawaiian.Checked = True
                ElseIf curRace.RaceCd.Trim = "03" Then
                    chkBlack.Checked = True
                ElseIf curRace.RaceCd.Trim = "02" Then
                    chkAsian.Checked = True
                End If
            End If


        Next
        If chkMENA.Visible Then
            If hasWhite Then
                chkMENA.Enabled = True
                If _presenter.FamilyMember.cParticipantList(0).MENAIn Then
                    chkMENA.Checked = True
                End If
            Else
                chkMENA.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Part of the view interface, so the presenter can rebind the form to the first participant;
    ''' the links group shows only in edit mode.
    ''' </summary>
    Private Sub SetBindingSource() Implements IEnrollment.SetBindingSource
        bsParticipant.DataSource = _presenter.FamilyMember.cParticipantList(0)
        grpLinks.Visible = _presenter.FamilyMember.IsInEditMode
    End Sub

    Private Sub SetStatusBarError(errorMessage As String) Implements IEnrollment.SetStatusBarError
        lblBaseStatus.Text = ""
        lblBaseStatus.Text = errorMessage

        ' Finish is enabled only on an empty message, except that messages containing 9554 or 9555
        ' still allow finishing.
        btnFinish.Enabled = (errorMessage.Length = 0)

        If errorMessage.Contains("9554") OrElse errorMessage.Contains("9555") Then
            btnFinish.Enabled = True
        End If

        ' Guards the age rules below, since this method can run before a presenter is assigned.
        If _presenter Is Nothing = False Then
            ' From 24 months, a new participant's non-empty mother link is cleared and the combo
            ' re-reads its first binding to show the cleared value; the mother combo and expected
            ' DOB are disabled. Under 24 months both are enabled.
            If _presenter.FamilyMember.cParticipantList(0).AgeInMonths >= 24 Then
                If _presenter.FamilyMember.cParticipantList(0).isNew Then
                    If _presenter.FamilyMember.cParticipantList(0).MomPart_ID.HasValue = True AndAlso _
                        _presenter.FamilyMember.cParticipantList(0).MomPart_ID.Value <> Guid.Empty Then
                        _presenter.FamilyMember.cParticipantList(0).MomPart_ID = Nothing
                        cboMother.DataBindings.Item(0).ReadValue()
                    End If
                End If
                cboMother.Enabled = False
                dtexpectedDOB.Enabled = False
            Else
                cboMother.Enabled = True
                dtexpectedDOB.Enabled = True
            End If


            ' Recalculated on every status update, so the mother requirement follows age changes
            ' made while editing.
            If _presenter.FamilyMember.cParticipantList(0).AgeInMonths < 24 Then
                extPopUpBase.SetRequired(lblMother, Not (_presenter.FamilyMember.cParticipantList(0).IsPreCertifiedApplicationType OrElse _presenter.FamilyMember.cParticipantList(0).IsVOCApplicationType))
            Else
                extPopUpBase.SetRequired(lblMother, False)
            End If

        End If
    End Sub

    Private Sub updateRaces()
        If _isLoading = False Then
            SetStatusBarError("")
            ' Passes only the five main race boxes; the separate flag is written directly by its
            ' own handler.
            _presenter.updateRaces(chkWhite.Checked, chkBlack.Checked, chkAsian.Checked, chkIndian.Checked, chkHawaiian.Checked)

        End If

    End Sub

    Private Sub chkWhite_CheckedChanged(sender As Object, e As EventArgs) Handles chkWhite.CheckedChanged
        If chkWhite.Checked Then
            chkMENA.Enabled = True
        Else
            ' Unticking White clears the dependent box and its flag. Setting Checked to False also
            ' raises chkMENA_CheckedChanged, which writes the same Nothing.
            chkMENA.Enabled = False
            chkMENA.Checked = False
            _presenter.FamilyMember.cParticipantList(0).MENAIn = Nothing
        End If
        updateRaces()
    End Sub

    Private Sub chkBlack_CheckedChanged(sender As Object, e As EventArgs) Handles chkBlack.CheckedChanged
        updateRaces()
    End Sub

    Private Sub chkAsian_CheckedChanged(sender As Object, e As EventArgs) Handles chkAsian.CheckedChanged
        updateRaces()
    End Sub

    Private Sub chkIndian_CheckedChanged(sender As Object, e As EventArgs) Handles chkIndian.CheckedChanged
        updateRaces()
    End Sub

    Private Sub chkHawaiian_CheckedChanged(sender As Object, e As EventArgs) Handles chkHawaiian.CheckedChanged
        updateRaces()
    End Sub

    ''' <summary>
    ''' The flag is stored as True or Nothing, never False.
    ''' </summary>
    Private Sub chkMENA_CheckedChanged(sender As Object, e As EventArgs) Handles chkMENA.CheckedChanged
        If chkMENA.Checked Then
            _presenter.FamilyMember.cParticipantList(0).MENAIn = True
        Else
            _presenter.FamilyMember.cParticipantList(0).MENAIn = Nothing
        End If
    End Sub

    Private Sub btnMakeFoster_Click(sender As Object, e As EventArgs) Handles btnMakeFoster.Click
        grpFosterCare.Enabled = True
        extPopUpBase.SetRequired(lblEnterFosterCareDate, True)
        extPopUpBase.SetRequired(lblChangedFosterFamily, True)
        btnNotFoster.Enabled = True
        btnMakeFoster.Enabled = False

        ' The presenter is updated first, then revalidated so the newly required dates are
        ' checked.
        _presenter.UpdateFoster(True)
        _presenter.Validate()
    End Sub

    Private Sub btnNotFoster_Click(sender As Object, e As EventArgs) Handles btnNotFoster.Click
        ' Nothing changes unless ValidateNoLongerFoster returns False.
        If _presenter.ValidateNoLongerFoster = False Then
            grpFosterCare.Enabled = False
            extPopUpBase.SetRequired(lblEnterFosterCareDate, False)
            extPopUpBase.SetRequired(lblChangedFosterFamily, False)
            btnNotFoster.Enabled = False
            btnMakeFoster.Enabled = True

            _presenter.UpdateFoster(False)
            ' Both dates are cleared as nullable values and reset to Date.MinValue, then
            ' ResetBindings(False) refreshes the bound controls' values without a schema change.
            dtmChangedFoster.NullableValue = Nothing
            dtmEnteredFoster.NullableValue = Nothing
            dtmChangedFoster.Value = Date.MinValue
            dtmEnteredFoster.Value = Date.MinValue
            bsParticipant.ResetBindings(False)
            _presenter.Validate()
        End If
    End Sub

    Private Sub btnFinish_Click(sender As Object, e As EventArgs) Handles btnFinish.Click
        _presenter.OnCloseView()
    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        _presenter.CancelAndClose()
    End Sub

    Private Sub lnkStatus_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkStatus.LinkClicked
        _presenter.LoadWICStatusHistory()

    End Sub


    ''' <summary>
    ''' Any list change clears the status bar, but only ItemChanged revalidates and adjusts EDD and
    ''' LMP for the first participant.
    ''' </summary>
    Private Sub bsParticipant_ListChanged(sender As Object, e As ComponentModel.ListChangedEventArgs) Handles bsParticipant.ListChanged
        SetStatusBarError("")
        If _presenter Is Nothing = False Then
            If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
                _presenter.Validate()
                _presenter.AdjustEDDandLMP(_presenter.FamilyMember.cParticipantList(0))
            End If
        End If
    End Sub

    Private Sub cboMother_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboMother.SelectionChangeCommitted
        ' Fires only on user-committed selections, and copies the shown name only when an item is
        ' selected.
        If cboMother.SelectedIndex > -1 Then
            _presenter.FamilyMember.cParticipantList(0).MomFullName = cboMother.Text
        End If

    End Sub

    Private Sub dtexpectedDOB_ValidDateEntered(sender As Object, e As EventArgs) Handles dtexpectedDOB.ValidDateEntered
        _presenter.DeterminePremature(_presenter.FamilyMember.cParticipantList(0))
    End Sub

    ''' <summary>
    ''' When view-only, disables race and foster controls, makes combos read-only and clears every
    ''' required mark and the race asterisk. When False it does nothing, so it never re-enables
    ''' anything.
    ''' </summary>
    Private Sub EnableControls(_viewlevel As Boolean)
        If _viewlevel Then
            For Each crCtrl As Control In grpRace.Controls
                crCtrl.Enabled = Not _viewlevel
            Next
            For Each crCtrl As Control In grpFosterCare.Controls
                crCtrl.Enabled = Not _viewlevel
            Next
            btnNotFoster.Enabled = Not _viewlevel
            btnMakeFoster.Enabled = Not _viewlevel
            cboMother.ReadOnly = _viewlevel
            cboHispanic.ReadOnly = _viewlevel
            cboSex.ReadOnly = _viewlevel
            dtexpectedDOB.ReadOnly = _viewlevel


            grpRace.ForeColor = Color.Black
            grpRace.Text = grpRace.Text.Replace("*", "")
            extPopUpBase.SetRequired(lblHispanic, False)
            extPopUpBase.SetRequired(lblSex, False)
            extPopUpBase.SetRequired(lblMother, False)
            extPopUpBase.SetRequired(lblEnterFosterCareDate, False)
            extPopUpBase.SetRequired(lblChangedFosterFamily, False)
        End If
    End Sub

    ''' <summary>
    ''' ObjectBuilder supplies a new presenter here, and the setter links it back to this view.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As EnrollmentPresenter
        Set(ByVal value As EnrollmentPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property
End Class
