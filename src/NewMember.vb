' A pop-up form view for adding a family member or editing an existing one, where the user picks
' the member type, names and date of birth. It relies on a presenter, injected through the
' Presenter property, for data, validation, confirmations and the other pop-ups it opens. OnLoad
' sets up the radio buttons, links and labels once. After that, the ListChanged handler on
' CFamilyMemberListBindingSource re-validates each edit and re-derives which buttons are enabled
' through ButtonsEnabled. Changing the date of birth on a locked record is a multi-step exchange:
' btnUpdateDOB_Click sets _updateDOB, the next item change runs UpdateDOB, and UpdateDOB either
' accepts the new date into _prevDateBirth or restores the old one before clearing the flag.
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.PopUpModule.TALMEBEXApplicationsDataModule
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
<SmartPart()>
Public Class NewMember
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements INewMember

#Region "Member Variables"

    ''' <summary>
    ''' NewMemberPresenter associated with this form
    ''' </summary>
    Private _presenter As NewMemberPresenter = Nothing

    ''' <summary>
    ''' Set by SetStatusBarError when the status message begins with "9089"; while it is set,
    ''' ButtonsEnabled treats the form as valid even when the caller passed False.
    ''' </summary>
    Private _ignoreValid As Boolean = False
    ''' <summary>
    ''' Set only by btnUpdateDOB_Click and cleared at the end of UpdateDOB. While it is set, the
    ''' ListChanged handler runs the full UpdateDOB flow instead of the plain birth-date
    ''' confirmation.
    ''' </summary>
    Private _updateDOB As Boolean = False

#End Region


#Region "Constructor"

    ''' <summary>
    ''' Constructor that implements contained components.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.TopLevel = False

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets or sets the NewMemberPresenter instance associated with this form.
    ''' </summary>
    ''' <value>Instance of NewMemberPresenter.</value>
    ''' <remarks></remarks>
    <CreateNew()> _
    Public Property Presenter() As NewMemberPresenter
        Get
            Return Me._presenter
        End Get
        Set(ByVal value As NewMemberPresenter)
            ' Handing this form to the presenter as its View lets the presenter call back through
            ' INewMember. Because of the CreateNew attribute, ObjectBuilder builds a fresh
            ' presenter when it builds the form, so this setter runs before OnLoad uses Presenter.
            Me._presenter = value
            Me._presenter.View = Me
        End Set
    End Property

#End Region

#Region "Form Events"

    ''' <summary>
    ''' Holds the last accepted date of birth, so UpdateDOB can detect a change and restore the old
    ''' value. Date.MinValue means no snapshot was taken, and in that case UpdateDOB makes no
    ''' changes.
    ''' </summary>
    Private _prevDateBirth As Date = Date.MinValue

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        ' OnViewReady runs before the birth-date snapshot and before any control reads presenter
        ' data, so both see whatever the presenter prepares there.
        Me.Presenter.OnViewReady()

        If Not Me.dtmBirthDate Is Nothing Then
            Me._prevDateBirth = Me.dtmBirthDate.Value
        End If

        ' The base OnLoad runs after the snapshot and before the required-field markers and
        ' toggles are applied.
        MyBase.OnLoad(e)

        ' set the form to read-only if this is a report
        MakeReadOnly(False)

        Me.extPopupBase.SetToggle(Me.rdoEndorser, True)
        Me.extPopupBase.SetToggle(Me.rdoEndorserAdditional, True)
        Me.extPopupBase.SetToggle(Me.rdoProxy, True)

        'cboHideReaon Combo Box -bindings,DataSource
        Me.cboHideReason.ValueMember = "AssignedCd"
        Me.cboHideReason.DisplayMember = "LongDc"
        Me.cboHideReason.DataSource = Me._presenter.HideReasonCodes
        Me.cboHideReason.Enabled = Me.IsHideReasonVisible()


        ' Which type choices are open depends on whether the family has an endorser. With one, the
        ' primary endorser choice is closed. Without one, the additional-endorser and proxy
        ' choices are closed, because those roles are offered only alongside an endorser.
        If Me.Presenter.FamilyEndorserExists Then
            Me.rdoEndorser.Enabled = False
        Else
            Me.rdoEndorserAdditional.Enabled = False
            Me.rdoProxy.Enabled = False
        End If

        ' For the initial endorser, all three type choices are closed, whatever the check above
        ' decided.
        If Me.Presenter.IsInitialEndorser Then
            Me.rdoEndorser.Enabled = False
            Me.rdoEndorserAdditional.Enabled = False
            Me.rdoProxy.Enabled = False
        End If

        ' see if this member is an existing member being edited
        If Me.Presenter.IsExistingMember Then
            ' Editing an existing member swaps in the read-only type group and the existing-member
            ' panel, and shows the links to related pop-ups.
            Me.grpMemberType.Visible = False
            Me.grpEditMemberType.Visible = True
            Me.grpEditMemberType.Enabled = False
            Me.grpLinks.Visible = True
            Me.pnlExistingMember.Visible = True
            Me.pnlNewMember.Visible = False
            Me.btnChangeType.Enabled = Me.Presenter.EnableChangeMemberType()
            ' The enrollment and history links need at least one participant record.
            If Me.Presenter.FamilyMember.cParticipantList.Count = 0 Then
                ' then it doesn't have an enrollment yet
                Me.lnkEnrollment.Enabled = False
                Me.lnkFamilyMemberHistory.Enabled = False
            End If

            Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Family_Intake_Panels/Member_Proxy_Pop-up_Window.htm")
        Else
            Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/New_Member_Proxy_Pop-up_Window.htm")
        End If

        Me.IsFFIDEnabled()

        'Set the Age Label.
        Me.setAgeLabel()

        'Set focus to First Name
        Me.txtFirstName.Focus()

        ' Both the old participant ID label and its value follow the same presenter setting.
        Me.lblOldParticipantID.Visible = Me.Presenter.OldMemberIDLabel
        Me.lblOldParticipantIDData.Visible = Me.Presenter.OldMemberIDLabel

        ' set the endorser label based on settings
        Me.rdoEndorser.Text = Me.Presenter.EndorserLabel
        ' Every endorser caption is built from the configured EndorserLabel, with "Additional " or
        ' "Inactive " prepended where needed.
        Me.rdoEndorserAdditional.Text = "Additional " + Me.Presenter.EndorserLabel
        Me.rdoEditEndorser.Text = Me.Presenter.EndorserLabel
        Me.rdoEditAdditionalEndorser.Text = "Additional " + Me.Presenter.EndorserLabel
        Me.rdoEditInactiveEndorser.Text = "Inactive " + Me.Presenter.EndorserLabel

        ' Limit on proxies. For example, with MaxProxyNumber at 2 and two members already flagged
        ' IsProxy, proxyCount reaches 2, so the proxy choice is disabled.
        Dim proxyCount As Integer = 0
        For Each member In Me.Presenter.Data.cFamilyMemberList
            If member.IsProxy Then proxyCount += 1
        Next
        If proxyCount >= Me.Presenter.MaxProxyNumber Then Me.rdoProxy.Enabled = False

        ' The additional-endorser choice follows the same rule, counted against
        ' MaxParentGuardian2Number.
        Dim additionalEndorserCount As Integer = 0
        For Each member In Me.Presenter.Data.cFamilyMemberList
            If member.IsAdditionalEndorser Then additionalEndorserCount += 1
        Next
        If additionalEndorserCount >= Me.Presenter.MaxParentGuardian2Number Then Me.rdoEndorserAdditional.Enabled = False

        ' disable participant controls if this member is a proxy
        If Me.Presenter.FamilyMember.IsProxy Then
            Me.btnMakeParticipant.Enabled = False
        End If

        ' disable make participant button if this member has a participant record
        If Not Me.Presenter.FamilyMember Is Nothing AndAlso Me.Presenter.FamilyMember.cParticipantList.Count > 0 Then
            Me.btnMakeParticipant.Enabled = False
            Me.btnExistingMakeParticipant.Enabled = False
        End If

        ' EnableControls runs last, so view-level locking overrides any control enabled earlier in
        ' OnLoad.
        EnableFamilyMemberHistoryLink()
        Me.EnableControls(Me.Presenter.ViewLevel)

    End Sub

    ''' <summary>
    ''' Enable FamilyMemberHistory link
    ''' </summary>
    ''' <returns>True if the link is enabled</returns>
    ''' <remarks></remarks>
    Private Function EnableFamilyMemberHistoryLink() As Boolean
        ' The link starts disabled and is enabled only when the member now holds an endorser,
        ' additional-endorser or proxy role, or held one in the past. The returned value lets
        ' ButtonsEnabled combine this result with overall validity.
        Me.lnkEndorserProxyHistory.Enabled = False
        If Me.Presenter.FamilyMember.IsEndorser OrElse Me.Presenter.FamilyMember.IsAdditionalEndorser OrElse Me.Presenter.FamilyMember.IsProxy Then
            Me.lnkEndorserProxyHistory.Enabled = True

        Else
            ' Past roles come from the approval history. Codes are trimmed before comparison, and
            ' the first match with ENDR, ADEN or PROX enables the link and ends the scan. These
            ' are the same codes that rdoMemberType_CheckedChanged writes.
            For Each proxyEndorsersHistory In Me.Presenter.FamilyMember.cProxyEndorserApprovalList
                If Not String.IsNullOrEmpty(proxyEndorsersHistory.MemberTypeCd) Then
                    Select Case proxyEndorsersHistory.MemberTypeCd.Trim
                        Case "ENDR", "ADEN", "PROX"
                            Me.lnkEndorserProxyHistory.Enabled = True
                            Exit For
                    End Select
                End If


            Next proxyEndorsersHistory
        End If

        Return Me.lnkEndorserProxyHistory.Enabled

    End Function

    ''' <summary>
    ''' Enbale PersonId
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub IsFFIDEnabled()
        ' The person-ID link works only when the presenter reports UseSystemPreparedness.
        Me.llbPersonID.Enabled = Me.Presenter.UseSystemPreparedness
    End Sub

    Private Sub CategoryWarningMessage()
        Dim participant As cParticipant = Nothing
        ' Runs only for a member in edit mode who has at least one participant record. Only the
        ' first participant record is checked.
        If Not Me.Presenter.FamilyMember Is Nothing AndAlso Me.Presenter.FamilyMember.IsInEditMode AndAlso Presenter.FamilyMember.cParticipantList.Count > 0 Then
            participant = Me.Presenter.FamilyMember.cParticipantList(0)
            ' AndAlso binds tighter than OrElse, so a warning appears in three cases: age 1 to 5
            ' but not a child, under 1 but not an infant, or over 5 but flagged as infant or
            ' child. For example, a participant aged 3 flagged as infant falls in the first case
            ' and gets the warning.
            If participant.AgeInYears >= 1 AndAlso participant.AgeInYears <= 5 AndAlso Not participant.IsChild OrElse participant.AgeInYears < 1 AndAlso Not participant.IsInfant OrElse participant.AgeInYears > 5 AndAlso (participant.IsInfant OrElse participant.IsChild) Then
                MessageBox.Show("Participant Category doesn't match with Date of Birth.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

#End Region

#Region "Form Methods"

    ''' <summary>
    ''' Set the form into read-only mode.
    ''' </summary>
    ''' <param name="value">True if form should be read-only</param>
    ''' <remarks></remarks>
    Protected Sub MakeReadOnly(ByVal value As Boolean)
        ' Marks first and last name as required only when the form is editable, so passing True
        ' removes those markers.
        Me.extPopupBase.SetRequired(Me.lblFirstName, Not value)
        Me.extPopupBase.SetRequired(Me.lblLastName, Not value)
        ' Birth date is never marked required for a proxy. This reads the binding source's current
        ' item, so the binding must already point at a member when this runs.
        If CType(CFamilyMemberListBindingSource.Current, cFamilyMember).IsProxy Then
            Me.extPopupBase.SetRequired(Me.lblBirthDate, False)
        Else
            Me.extPopupBase.SetRequired(Me.lblBirthDate, Not value)
        End If

    End Sub

    ''' <summary>
    ''' Lets the presenter toggle read-only mode through the INewMember interface.
    ''' </summary>
    Private Sub INewMember_MakeReadOnly(ByVal value As Boolean) Implements INewMember.MakeReadOnly

        MakeReadOnly(value)

    End Sub

    ''' <summary>
    ''' Enable make participant or alias button if first or last name are populated.
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Protected Sub ButtonsEnabled(ByVal value As Boolean)
        ' The enable/disable rules below are applied in sequence. Later checks only ever set
        ' False, so they override what earlier lines decided.
        If Me._ignoreValid Then value = True
        Me.btnMakeParticipant.Enabled = value AndAlso Not Me.Presenter.Data Is Nothing AndAlso Not Me.Presenter.Data.Endorser Is Nothing
        Me.btnAddToAlias.Enabled = value
        Me.btnExistingAliases.Enabled = value

        ' For existing members, the edit controls follow validity. Each If(...) below yields False
        ' when the presenter forbids the action, and otherwise follows value.
        If Me.Presenter.IsExistingMember Then

            Me.grpEditMemberType.Enabled = Not value
            Me.pnlNewMember.Visible = False

            'If the participant is enrolled disable btnChangeType
            Me.btnChangeType.Enabled = If(Not Me.Presenter.EnableChangeMemberType(), False, value)

            ' disable make participant button if this member is a proxy, or if no endorser exists
            Me.btnExistingMakeParticipant.Enabled = Not Me.Presenter.FamilyMember.IsProxy AndAlso Not Me.Presenter.FamilyMember.IsInactiveProxy AndAlso value AndAlso Not Me.Presenter.Data Is Nothing AndAlso Not Me.Presenter.Data.Endorser Is Nothing
            Me.lnkAliases.Enabled = value
            If Me.Presenter.FamilyMember.cParticipantList.Count = 0 Then
                ' then it doesn't have an enrollment yet
                Me.lnkEnrollment.Enabled = False
                Me.lnkFamilyMemberHistory.Enabled = False
            Else
                Me.lnkEnrollment.Enabled = value
                Me.lnkFamilyMemberHistory.Enabled = value
            End If
            ' EnableFamilyMemberHistoryLink sets the link itself, then this line narrows that
            ' result by value.
            Me.lnkEndorserProxyHistory.Enabled = If(Not EnableFamilyMemberHistoryLink(), False, value)
            Me.btnEditDelete.Enabled = If(Not Me.Presenter.CanDelete(), False, value)

        End If

        ' disable participant controls if this member is a proxy
        If Me.rdoProxy.Checked OrElse (Not Me.Presenter.FamilyMember Is Nothing AndAlso (Me.Presenter.FamilyMember.IsProxy OrElse Me.Presenter.FamilyMember.IsInactiveProxy)) Then Me.btnMakeParticipant.Enabled = False


        'disable make participant buttons if family has no endorser
        If Not Me.Presenter.FamilyEndorserExists Then
            ' Without a family endorser, no one can be made a participant, whatever validity says.
            Me.btnMakeParticipant.Enabled = False
            Me.btnExistingMakeParticipant.Enabled = False
        End If

        ' disable make participant button if this member has a participant record
        If Not Me.Presenter.FamilyMember Is Nothing AndAlso Me.Presenter.FamilyMember.cParticipantList.Count > 0 Then
            Me.btnMakeParticipant.Enabled = False
            Me.btnExistingMakeParticipant.Enabled = False
        End If

    End Sub


    Private Sub INewMember_SetBindingSource(ByVal member As cFamilyMember) Implements INewMember.SetBindingSource

        ' The family data is bound first, so the member list exists before the loop looks for the
        ' matching record.
        Me.bsBenefitFamily.DataSource = Me.Presenter.Data

        ' find the record to bind
        For i As Integer = 0 To Me.CFamilyMemberListBindingSource.Count - 1
            ' Items are matched on ID. If no ID matches, Position stays unchanged and the form
            ' shows whichever member was already current.
            If CType(Me.CFamilyMemberListBindingSource.Item(i).ID, Guid) = member.ID Then
                Me.CFamilyMemberListBindingSource.Position = i
                Exit For
            End If
        Next

        ' disable the delete button if user is editing a participant
        If member.cParticipantList.Count > 0 AndAlso member.cParticipantList(0).cApplicationList.Count > 0 Then Me.btnEditDelete.Enabled = False

    End Sub
    Private Sub INewMember_SetStatusBarError(ByVal errorMessage As String) Implements INewMember.SetStatusBarError

        ' An empty message means the form is valid: Close and the dependent buttons become
        ' enabled.
        Me.lblBaseStatus.Text = errorMessage
        Me.btnClose.Enabled = (errorMessage.Length = 0)
        ' _ignoreValid must be set before ButtonsEnabled runs, because ButtonsEnabled reads it to
        ' decide whether to force value to True.
        Me._ignoreValid = Not String.IsNullOrEmpty(errorMessage) AndAlso errorMessage.Substring(0, 4) = "9089"
        Me.ButtonsEnabled(errorMessage.Length = 0)

    End Sub

#End Region

#Region " EVENT HANDLERS "

    ''' <summary>
    ''' Only ItemChanged notifications are handled. Each edit re-validates the current member,
    ''' refreshes the age label, and re-derives Close, the dependent buttons and the DOB lock.
    ''' </summary>
    Private Sub CFamilyMemberListBindingSource_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles CFamilyMemberListBindingSource.ListChanged
        Dim isValid As Boolean = False
        Dim isValidCheck As Boolean = False
        Dim member As cFamilyMember = CType(CFamilyMemberListBindingSource.Current, cFamilyMember)
        If Not Me.Presenter Is Nothing Then
            If e.ListChangedType = ComponentModel.ListChangedType.ItemChanged Then
                ' After Update DOB has been clicked, the full update runs once both birth-date
                ' fields carry the same UTC calendar date, meaning the new value has reached both.
                ' UpdateDOB may restore the old date.
                If _updateDOB Then
                    'Validation for blank date and if date start for a newly assigned date in Date of Birth
                    If Not member Is Nothing AndAlso member.BirthDt.HasValue AndAlso member.BirthDtDate.HasValue Then
                        If member.BirthDt.Value.ToUniversalTime.Date.Equals(member.BirthDtDate.Value.ToUniversalTime.Date) Then
                            UpdateDOB()
                            member.HasSpecialPermission = True
                            ' Validates with False here, unlike the usual True, and sets
                            ' isValidCheck so the common validation below is skipped.
                            isValid = Me.Presenter.Validate(CType(CFamilyMemberListBindingSource.Current, cFamilyMember), False)
                            isValidCheck = True
                        End If
                    End If

                Else

                    ' The normal path confirms a birth-date change when the two stored fields
                    ' disagree on the UTC date, or when only BirthDtDate has a value. It then
                    ' refreshes the age and checks the category against the new age.
                    If Not member Is Nothing AndAlso member.BirthDt.HasValue AndAlso member.BirthDtDate.HasValue Then
                        If Not member.BirthDt.Value.ToUniversalTime.Date.Equals(member.BirthDtDate.Value.ToUniversalTime.Date) Then
                            Me.Presenter.ConfirmDateBirth(_updateDOB)
                            Me.setAgeLabel()
                            Me.CategoryWarningMessage()

                        End If
                    ElseIf Not member Is Nothing AndAlso Not member.BirthDt.HasValue AndAlso member.BirthDtDate.HasValue Then
                        Me.Presenter.ConfirmDateBirth(_updateDOB)
                        Me.setAgeLabel()
                        Me.CategoryWarningMessage()
                    End If

                End If

                ' Every item change gets exactly one Validate call, either here or in the Update
                ' DOB branch above.
                If Not isValidCheck Then
                    isValid = Me.Presenter.Validate(CType(CFamilyMemberListBindingSource.Current, cFamilyMember), True)
                End If
                Me.setAgeLabel()

                Me.btnClose.Enabled = isValid
                Me.ButtonsEnabled(isValid)

                ' If the presenter does not allow a DOB change, the picker is locked and the
                ' Update DOB button depends only on permission. If the picker is editable, the
                ' button is pointless and stays disabled.
                Me.dtmBirthDate.ReadOnly = Not Me.Presenter.DOBChangeEnabled

                If Me.dtmBirthDate.ReadOnly Then
                    Me.btnUpdateDOB.Enabled = Me.Presenter.havePermission()
                Else
                    Me.btnUpdateDOB.Enabled = False
                End If


            End If
        End If

    End Sub

    ''' <summary>
    ''' Removing a new member also sets the participant wizard flow to close. CanClose is set before
    ''' OnCloseView so the workspace lets the view close.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        ' user selected OK
        If Me.Presenter.GetDeleteConfirmation("Family Member") Then

            Me.Presenter.RemoveCurrent(CType(CFamilyMemberListBindingSource.Current, cFamilyMember))

            Me.Presenter.MyWorkSpace.CanClose = True
            Me.Presenter.SetParticipantWizardFlowActionToClose()
            Me.Presenter.OnCloseView()

        End If

    End Sub

    ''' <summary>
    ''' Removes the edit version of an existing member. Unlike btnDelete, it leaves the wizard flow
    ''' action alone.
    ''' </summary>
    Private Sub btnEditDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditDelete.Click

        ' user selected OK
        If Me.Presenter.GetDeleteConfirmation("Family Member") Then

            Me.Presenter.RemoveCurrentEditVersion(CType(CFamilyMemberListBindingSource.Current, cFamilyMember))

            Me.Presenter.MyWorkSpace.CanClose = True
            Me.Presenter.OnCloseView()

        End If

    End Sub

    Private Sub btnMakeNoParticipant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeNoParticipant.Click


        ' get the current member
        Dim member As cFamilyMember = CType(CFamilyMemberListBindingSource.Current, cFamilyMember)

        ' check confirmation
        If Not member Is Nothing AndAlso Me.Presenter.GetRemoveParticipantStatusConfirmation Then

            ' make the member not a participant
            Me.Presenter.MakeMemberNoParticipant(member)
            ' Re-reads the button's bound Enabled value, so it reflects the member's new
            ' non-participant state.
            If Me.btnMakeNoParticipant.DataBindings.Count > 0 Then Me.btnMakeNoParticipant.DataBindings("Enabled").ReadValue()

            ' validate 
            Dim isValid As Boolean
            ' Buttons are re-derived from fresh validation, since the member's participant status
            ' just changed.
            isValid = Me.Presenter.Validate(member, True)

            ' disable buttons
            Me.ButtonsEnabled(isValid)

        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' For a terminated participant whose hide reason differs from the presenter's saved old
        ' value, the hide reason is written into the certification termination reason before
        ' closing.
        Dim participant As cParticipant = Me.Presenter.FamilyMember.Participant

        If Not participant Is Nothing AndAlso participant.FamilyMember.HideReasonCd IsNot Nothing AndAlso
            participant.IsTerminatedStatus AndAlso (Not Me.Presenter.FamilyMember.HideReasonCd = Me.Presenter.oldHideReasonCd) Then

            ' Clearing the hide reason puts back each termination's original reason code. This is
            ' done for both the most-current and the latest certification, each only when that
            ' certification and its termination exist.
            If Me.Presenter.FamilyMember.HideReasonCd.IsEqual(String.Empty) Then
                If Not participant.MostCurrentCertification Is Nothing AndAlso
                    Not participant.MostCurrentCertificationTermination Is Nothing Then
                    participant.MostCurrentCertificationTermination.CertTermReasonCd = participant.MostCurrentCertificationTermination.OriginalCertTermReasonCd
                End If

                If Not participant.LatestCertification Is Nothing AndAlso
                    Not participant.LatestCertificationTermination Is Nothing Then
                    participant.LatestCertificationTermination.CertTermReasonCd = participant.LatestCertificationTermination.OriginalCertTermReasonCd
                End If


            Else
                ' A non-empty hide reason becomes the termination reason code on both
                ' certifications, each only when that certification and its termination exist.
                If Not participant.MostCurrentCertification Is Nothing AndAlso
                    Not participant.MostCurrentCertificationTermination Is Nothing Then
                    participant.MostCurrentCertificationTermination.CertTermReasonCd = Me.Presenter.FamilyMember.HideReasonCd
                End If

                If Not participant.LatestCertification Is Nothing AndAlso
                    Not participant.LatestCertificationTermination Is Nothing Then
                    participant.LatestCertificationTermination.CertTermReasonCd = Me.Presenter.FamilyMember.HideReasonCd
                End If

            End If

        End If

        ' The form closes only when validation passes. On failure it stays open, but the
        ' termination reason changes made above remain in place.
        If Me.Presenter.Validate(CType(CFamilyMemberListBindingSource.Current, cFamilyMember), True) Then
            Me.Presenter.SetParticipantWizardFlowActionToClose()
            Me.Presenter.MyWorkSpace.CanClose = True
            Me.Presenter.OnCloseView()
        End If

    End Sub

    Private Sub llbPersonID_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbPersonID.LinkClicked

        Me.Presenter.ChoosePersonPopup()
        ' ResetBindings(False) makes the controls re-read item values after the popup may have
        ' changed the member. EnableControls then re-applies the view-level lock.
        Me.CFamilyMemberListBindingSource.ResetBindings(False)
        Me.EnableControls(Me.Presenter.ViewLevel)


    End Sub

    Private Sub btnMakeParticipant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeParticipant.Click, btnExistingMakeParticipant.Click

        Me.Presenter.MakeMemberAsParticipant()

    End Sub

    Private Sub btnChangeType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeType.Click
        ' A type change can switch proxy status, so the birth-date required marker and the
        ' hide-reason combo are re-evaluated after the popup.
        Me.Presenter.ChangeMemberTypePopup()
        Me.CFamilyMemberListBindingSource.ResetBindings(False)
        Me.setBirthDateRequired()
        'Call the method to check if the HideReason is hidden/visible.
        Me.cboHideReason.Enabled = Me.IsHideReasonVisible()
    End Sub

    Private Sub btnAddToAlias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToAlias.Click, btnExistingAliases.Click
        ' The new alias is built from the current text of the name boxes, not from the bound
        ' member values.
        Me.Presenter.CreateAlias(Me.txtFirstName.Text, Me.txtMiddleName.Text, Me.txtLastName.Text, Me.txtSuffix.Text)
    End Sub

    Private Sub lnkEnrollment_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEnrollment.LinkClicked
        ' The income family is updated before the enrollment popup opens. Afterwards, the
        ' change-type button is re-evaluated because enrollment can affect whether a type change
        ' is allowed.
        Me.Presenter.UpdateIncomeFamily()
        Me.Presenter.EnrollmentPopup()
        Me.btnChangeType.Enabled = Me.Presenter.EnableChangeMemberType
    End Sub
    Private Sub lnkAliases_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAliases.LinkClicked
        Me.Presenter.AliasesPopup()
    End Sub

    Private Sub lnkFamilyMemberHistory_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFamilyMemberHistory.LinkClicked
        Me.Presenter.FamilyMemberPopup()
        ' The history popup may change the approval list, so the link state is recomputed.
        Me.EnableFamilyMemberHistoryLink()
    End Sub

    Private Sub lnkEndorserProxyHistory_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEndorserProxyHistory.LinkClicked
        Me.Presenter.ProxyEndorserHistoryPopup()
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        Me.txtFirstName.Focus()
        ' The category warning runs here and not in OnLoad, so the message box appears after the
        ' form is visible.
        Me.CategoryWarningMessage()
    End Sub

    ''' <summary>
    ''' Passing True locks the form for viewing only: child controls of the existing-member panel
    ''' and the edit-type group are disabled, and text fields become read-only. Passing False only
    ''' sets focus. Both cases then apply the DOB lock rule.
    ''' </summary>
    Private Sub EnableControls(ByVal _viewlevel As Boolean)
        Dim c As Control
        ' just toggle readonly/enabled for existing members
        If _viewlevel Then
            For Each c In Me.pnlExistingMember.Controls
                c.Enabled = (Not _viewlevel)
            Next c

            For Each c In Me.grpEditMemberType.Controls
                c.Enabled = (Not _viewlevel)
            Next c

            Me.txtFirstName.ReadOnly = _viewlevel
            Me.txtMiddleName.ReadOnly = _viewlevel
            Me.txtLastName.ReadOnly = _viewlevel
            Me.txtSuffix.ReadOnly = _viewlevel

            Me.btnUpdateDOB.Enabled = If(Not Me.Presenter.havePermission, False, _viewlevel)

            Me.cboHideReason.ReadOnly = _viewlevel
            Me.txtSpecialNeeds.ReadOnly = _viewlevel
            Me.llbPersonID.Enabled = (Not _viewlevel)
            ' With True, this also removes the required markers from the name and birth-date
            ' labels.
            MakeReadOnly(_viewlevel)


        Else
            'focus fix 9172
            Me.txtFirstName.Focus()

        End If

        ' At view level the picker is always read-only, so Update DOB depends on permission
        ' alone; at the other levels the picker is locked where a DOB change is not allowed.
        Me.dtmBirthDate.ReadOnly = _viewlevel OrElse Not Me.Presenter.DOBChangeEnabled


        If Me.dtmBirthDate.ReadOnly Then
            Me.btnUpdateDOB.Enabled = Me.Presenter.havePermission()
        Else
            Me.btnUpdateDOB.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Set the RdoChecked property
    ''' </summary>
    ''' <param name="sender">Sender object</param>
    ''' <param name="e">Event args</param>
    ''' <remarks></remarks>
    Private Sub rdoMemberType_CheckedChanged(sender As Object, e As EventArgs) Handles rdoEndorser.CheckedChanged, rdoEndorserAdditional.CheckedChanged, rdoProxy.CheckedChanged


        ' Only new members change type here. The Capture/Focused test limits the handler to
        ' changes made through a radio button with mouse capture or focus, so changes from binding
        ' or code do not rewrite flags or history.
        If Me.Presenter.FamilyMember.IsNew Then
            If (Me.rdoEndorser.Capture OrElse Me.rdoEndorser.Focused) _
                OrElse (Me.rdoProxy.Capture OrElse Me.rdoProxy.Focused) OrElse
                (Me.rdoEndorserAdditional.Capture OrElse Me.rdoEndorserAdditional.Focused) Then
                Dim newVal As String = String.Empty
                Dim originalVal As String = Me.Presenter.FamilyMember.CurrentTypeCode
                ' Select Case True picks the first checked radio, which sets the type code and
                ' exactly one of the three role flags.
                Select Case True

                    Case Me.rdoEndorser.Checked
                        newVal = "ENDR"
                        Me.Presenter.FamilyMember.ParentGuardianIn = True
                        Me.Presenter.FamilyMember.ParentGuardian2In = False
                        Me.Presenter.FamilyMember.ProxyIn = False

                        'Set the description for the user as relationship
                        If Not Me.Presenter.Data.CurrentEndorserIncomeFamily Is Nothing AndAlso
                           Not Me.Presenter.FamilyMember.FullNameFirstNameFirst Is Nothing Then
                            ' The description is capped at 40 characters. For example, a
                            ' 45-character full name keeps only its first 40 characters.
                            If Me.Presenter.FamilyMember.FullNameFirstNameFirst.Length > 40 Then
                                Me.Presenter.Data.CurrentEndorserIncomeFamily.Description = Me.Presenter.FamilyMember.FullNameFirstNameFirst.Substring(0, 40)
                            Else
                                Me.Presenter.Data.CurrentEndorserIncomeFamily.Description = Me.Presenter.FamilyMember.FullNameFirstNameFirst
                            End If
                        End If

                    Case Me.rdoEndorserAdditional.Checked
                        newVal = "ADEN"
                        Me.Presenter.FamilyMember.ParentGuardianIn = False
                        Me.Presenter.FamilyMember.ParentGuardian2In = True
                        Me.Presenter.FamilyMember.ProxyIn = False

                    Case Me.rdoProxy.Checked
                        newVal = "PROX"
                        Me.Presenter.FamilyMember.ParentGuardianIn = False
                        Me.Presenter.FamilyMember.ParentGuardian2In = False
                        Me.Presenter.FamilyMember.ProxyIn = True
                End Select
                ' When the chosen code differs from the member's current one, the approval history
                ' is replaced by a single new record with the new code. These are the codes
                ' EnableFamilyMemberHistoryLink looks for.
                If newVal <> originalVal Then
                    'Remove earliar history and add a new history record
                    Me.Presenter.FamilyMember.cProxyEndorserApprovalList.Clear()
                    Me.Presenter.FamilyMember.cProxyEndorserApprovalList.Add(New cProxyEndorserApproval(True, Me.Presenter.FamilyMember.ID, newVal))
                End If

            End If

        End If

        ' Runs on every radio change, including for existing members, so the birth-date marker
        ' always follows proxy status.
        Me.setBirthDateRequired()

    End Sub

    ''' <summary>
    ''' Set the DOB Required property based on the participant being proxy
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setBirthDateRequired()

        ' Birth date is required unless the member is a proxy or an inactive proxy.
        Me.extPopupBase.SetRequired(Me.lblBirthDate, Not Me.Presenter.FamilyMember.IsProxy AndAlso Not Me.Presenter.FamilyMember.IsInactiveProxy)

    End Sub

    Private Sub dtmBirthDate_ValidDateEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtmBirthDate.ValidDateEntered
        ' The if wrapper was added to avoid duplicating work for 10715. A similar wrapper is constructed in the 
        ' familyintake_view.vb changed date methods.
        If Not Me.Presenter.FamilyMember Is Nothing AndAlso Not Me.Presenter.FamilyMember.IsInEditMode Then
            ' Only members not in edit mode refresh here. For edit-mode members, the ListChanged
            ' handler already refreshes the age label.
            Me.setAgeLabel()
        End If

    End Sub

    ''' <summary>
    ''' Set the Age Label
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setAgeLabel()

        ' When the member has a participant record, its formatted age properties are used.
        ' Otherwise a temporary cParticipant formats the picker's date.
        If Me.Presenter.FamilyMember.cParticipantList.Count > 0 Then

            ' The format depends on the age in whole years: under 1 uses the infant format, 1 to 4
            ' the child format, and 5 or more the adult format. For example, AgeInYears = 3
            ' selects AgeForChild. Together the three cases cover every value.
            Select Case Me.Presenter.FamilyMember.AgeInYears
                Case Is < 1
                    Me.lblAgeData.Text = "Age:  " + Me.Presenter.FamilyMember.cParticipantList(0).AgeForInfant
                Case Is < 5
                    Me.lblAgeData.Text = "Age:  " + Me.Presenter.FamilyMember.cParticipantList(0).AgeForChild
                Case Is >= 5
                    Me.lblAgeData.Text = "Age:  " + Me.Presenter.FamilyMember.cParticipantList(0).AgeForAdult
            End Select
        Else
            ' Nothing is saved through this temporary object. It only supplies the age formatting
            ' methods, and the adult format also takes the current time.
            Dim participant As New cParticipant
            Select Case Me.Presenter.FamilyMember.AgeInYears
                Case Is < 1
                    Me.lblAgeData.Text = "Age:  " + participant.AgeForInfant(Me.dtmBirthDate.Value)
                Case Is < 5
                    Me.lblAgeData.Text = "Age:  " + participant.AgeForChild(Me.dtmBirthDate.Value)
                Case Is >= 5
                    Me.lblAgeData.Text = "Age:  " + participant.AgeForAdult(Me.dtmBirthDate.Value, Now)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' On clicking on the Update DOB button, method will make the text box editable.
    ''' </summary>
    ''' <param name="sender">Sender object</param>
    ''' <param name="e">Event object</param>
    ''' <remarks></remarks>
    Private Sub btnUpdateDOB_Click(sender As System.Object, e As System.EventArgs) Handles btnUpdateDOB.Click
        ' Unlocks the picker once and sets _updateDOB, so the next item change in ListChanged runs
        ' UpdateDOB.
        If Me.dtmBirthDate.ReadOnly Then
            Me.dtmBirthDate.ReadOnly = False
            Me.btnUpdateDOB.Enabled = False
            Me._updateDOB = True
        End If

    End Sub


    ''' <summary>
    ''' Compares the picker's date with the _prevDateBirth snapshot, then asks the presenter to
    ''' confirm, validate and apply the impacts of the change. Any refusal restores the old date on
    ''' the member, the control and the member's original values.
    ''' </summary>
    Public Sub UpdateDOB()
        Dim result As Boolean = False
        Dim prevDob As DateTimeOffset = Nothing

        Dim member As cFamilyMember = CType(Me.CFamilyMemberListBindingSource.Current, cFamilyMember)

        ' In VB, Nothing for a Date is Date.MinValue, so both tests check that a snapshot exists
        ' before it is converted to a DateTimeOffset.
        If Not Me._prevDateBirth.Equals(Date.MinValue) AndAlso Me._prevDateBirth <> Nothing Then
            prevDob = New DateTimeOffset(Me._prevDateBirth)
        End If

        If Not member Is Nothing Then
            If Not Me.dtmBirthDate Is Nothing AndAlso Me.dtmBirthDate.Value <> Date.MinValue AndAlso Me._prevDateBirth <> Date.MinValue Then
                ' An unchanged date needs no confirmation, so the flag is cleared and the method
                ' returns early.
                If Not Me.dtmBirthDate.Value.Equals(Me._prevDateBirth) Then
                    result = Me.Presenter.ConfirmDateBirth(Me._updateDOB)
                    If result = False Then
                        If Not member Is Nothing AndAlso Me._prevDateBirth <> Date.MinValue Then
                            ' Restoring the old date sets both date fields, re-reads the first
                            ' binding of the picker, and sets the original value to the old date,
                            ' so the restore is not treated as an edit.
                            member.BirthDtDate = Me._prevDateBirth.Date
                            member.BirthDt = prevDob
                            Me.dtmBirthDate.DataBindings(0).ReadValue()
                            member.OriginalValues("BirthDt") = prevDob

                        End If
                        Me.setAgeLabel()

                    End If

                Else
                    ' The early exit skips the final flag reset, so the flag is cleared here.
                    Me._updateDOB = False
                    Exit Sub
                End If
            End If

            If result Then
                Me.setAgeLabel()
                'Call Validate method to check all other contexts
                If Not member Is Nothing Then
                    ' A True result from ValidateUpdatedDOB means problems were found, so the old
                    ' date is restored.
                    If Me.Presenter.ValidateUpdatedDOB(member) Then
                        'If the validation found problems, put the previous DOB back
                        If Not member Is Nothing AndAlso Not Me._prevDateBirth.Equals(Date.MinValue) AndAlso Me._prevDateBirth <> Nothing Then
                            member.BirthDtDate = Me._prevDateBirth.Date
                            member.BirthDt = prevDob
                            Me.dtmBirthDate.DataBindings(0).ReadValue()
                            member.OriginalValues("BirthDt") = prevDob


                        End If
                        Me.setAgeLabel()
                    Else
                        If Not member Is Nothing AndAlso Not Me._prevDateBirth.Equals(Date.MinValue) AndAlso Me._prevDateBirth <> Nothing Then
                            Dim reloadMessage As String = String.Empty
                            ' DOBImpacts returns text: "True" means the user accepted, and the
                            ' second call with True applies the change. The snapshot then moves to
                            ' the new date, so later comparisons start from it. "False" restores
                            ' the old date, and any other text leaves the member unchanged.
                            reloadMessage = Me.Presenter.DOBImpacts(member, False, prevDob)
                            If reloadMessage.Equals("True") Then
                                'The user clicked YES. Update was a success. Encode data changes to datasource
                                Me.Presenter.DOBImpacts(member, True, prevDob)

                                If Not Me.dtmBirthDate Is Nothing Then
                                    'If update was success set _prevDateBirth
                                    Me._prevDateBirth = Me.dtmBirthDate.Value

                                End If

                            ElseIf reloadMessage.Equals("False") Then

                                member.BirthDtDate = Me._prevDateBirth.Date
                                member.BirthDt = prevDob
                                Me.dtmBirthDate.DataBindings(0).ReadValue()
                                member.OriginalValues("BirthDt") = prevDob
                                Me.setAgeLabel()

                            End If
                        End If
                    End If
                End If
            End If
        End If

        'set updateDOB to false as the validation is over.
        Me._updateDOB = False

    End Sub

    ''' <summary>
    ''' This function will check if the Hide Reason is visible.
    ''' </summary>
    ''' <returns>Returns a value to enable or disable the hide reason combobox</returns>
    ''' <remarks></remarks>
    Private Function IsHideReasonVisible() As Boolean

        ' Endorsers and new members never get the combo. For the other members, the participant's
        ' status, the current hide reason, and the value stored under "HideReasonCd" in
        ' OriginalValues decide whether the combo is shown.
        Dim member As cFamilyMember = Me._presenter.FamilyMember
        Dim participant As cParticipant = member.Participant
        ' The value stored under "HideReasonCd" in OriginalValues is the hide reason before any
        ' edits. It is used to tell an originally blank reason apart from one the user has just
        ' entered.
        Dim originalHideReasonCd As String = CType(member.OriginalValues("HideReasonCd"), String)
        Dim showCombo As Boolean = False
        'Condition to check if the user wants to lift the hide member (i.e, clicking on enable btn)
        'Backend should not check disable OR enable condition, this is to only show the combobox
        If Not member.IsEndorser AndAlso Not member.IsNew Then

            ' A member without a participant record can always get a hide reason.
            If participant Is Nothing Then
                showCombo = True

            ElseIf participant.IsActiveStatus AndAlso Not String.IsNullOrWhiteSpace(member.HideReasonCd) Then
                ' An active participant with a hide reason gets the combo, so the reason can be
                ' lifted.
                showCombo = True

            ElseIf participant.IsTerminatedStatus AndAlso String.IsNullOrWhiteSpace(member.HideReasonCd) AndAlso Not participant.MostRecentCertificationTermination.IsNew Then
                ' A terminated participant with no hide reason gets the combo only if its most
                ' recent termination record is not newly added.
                showCombo = True

                ' enable condition
            ElseIf participant.IsTerminatedStatus AndAlso Not String.IsNullOrWhiteSpace(member.HideReasonCd) Then
                ' we are saying that we never showed the hide reason when the certterm record is in an added state and initally no hide reason is assigned
                If Not participant.MostRecentCertificationTermination.IsNew AndAlso String.IsNullOrWhiteSpace(originalHideReasonCd) Then
                    showCombo = True
                End If
            ElseIf Not participant.IsActiveStatus AndAlso Not participant.IsTerminatedStatus Then
                ' Any status other than active or terminated always shows the combo.
                showCombo = True
            End If

        End If
        'Return if Hide reason for Family Member is true/false
        Return showCombo

    End Function

#End Region

End Class
