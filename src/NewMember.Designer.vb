<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewMember
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.grpMemberType = New System.Windows.Forms.GroupBox
        Me.rdoEndorser = New TALMEBEX.Infrastructure.Control.ToggleRadioButton
        Me.CFamilyMemberListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsBenefitFamily = New System.Windows.Forms.BindingSource(Me.components)
        Me.rdoProxy = New TALMEBEX.Infrastructure.Control.ToggleRadioButton
        Me.rdoEndorserAdditional = New TALMEBEX.Infrastructure.Control.ToggleRadioButton
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnAddToAlias = New System.Windows.Forms.Button
        Me.lblSpecialNeeds = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnMakeParticipant = New System.Windows.Forms.Button
        Me.lblFirstName = New System.Windows.Forms.Label
        Me.lblSuffix = New System.Windows.Forms.Label
        Me.lblMiddleName = New System.Windows.Forms.Label
        Me.lblLastName = New System.Windows.Forms.Label
        Me.llbPersonID = New System.Windows.Forms.LinkLabel
        Me.lblPersonIDData = New System.Windows.Forms.Label
        Me.bsFamilyMember = New System.Windows.Forms.BindingSource(Me.components)
        Me.lnkAliases = New System.Windows.Forms.LinkLabel
        Me.lnkFamilyMemberHistory = New System.Windows.Forms.LinkLabel
        Me.lnkEndorserProxyHistory = New System.Windows.Forms.LinkLabel
        Me.lnkEnrollment = New System.Windows.Forms.LinkLabel
        Me.pnlNewMember = New System.Windows.Forms.Panel
        Me.btnDisableDOB = New System.Windows.Forms.Button
        Me.pnlExistingMember = New System.Windows.Forms.Panel
        Me.btnUpdateDOB = New System.Windows.Forms.Button
        Me.btnMakeNoParticipant = New System.Windows.Forms.Button
        Me.btnEditDelete = New System.Windows.Forms.Button
        Me.btnExistingAliases = New System.Windows.Forms.Button
        Me.btnExistingMakeParticipant = New System.Windows.Forms.Button
        Me.btnChangeType = New System.Windows.Forms.Button
        Me.grpLinks = New System.Windows.Forms.GroupBox
        Me.grpEditMemberType = New System.Windows.Forms.GroupBox
        Me.rdoEditInactiveProxy = New TALMEBEX.Infrastructure.Control.ToggleRadioButton
        Me.rdoEditInactiveEndorser = New TALMEBEX.Infrastructure.Control.ToggleRadioButton
        Me.rdoEditEndorser = New TALMEBEX.Infrastructure.Control.ToggleRadioButton
        Me.rdoEditProxy = New TALMEBEX.Infrastructure.Control.ToggleRadioButton
        Me.rdoEditAdditionalEndorser = New TALMEBEX.Infrastructure.Control.ToggleRadioButton
        Me.txtSpecialNeeds = New System.Windows.Forms.TextBox
        Me.txtFirstName = New System.Windows.Forms.TextBox
        Me.txtMiddleName = New System.Windows.Forms.TextBox
        Me.txtSuffix = New System.Windows.Forms.TextBox
        Me.txtLastName = New System.Windows.Forms.TextBox
        Me.extPopupBase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.lblOldParticipantID = New System.Windows.Forms.Label
        Me.lblOldParticipantIDData = New System.Windows.Forms.Label
        Me.lblBirthDate = New System.Windows.Forms.Label
        Me.lblAgeData = New System.Windows.Forms.Label
        Me.lblHideMember = New System.Windows.Forms.Label
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.dtmBirthDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.cboHideReason = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.grpMemberType.SuspendLayout()
        CType(Me.CFamilyMemberListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsBenefitFamily, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsFamilyMember, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNewMember.SuspendLayout()
        Me.pnlExistingMember.SuspendLayout()
        Me.grpLinks.SuspendLayout()
        Me.grpEditMemberType.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CFamilyMemberListBindingSource, "ModifiedUserName", True))
        Me.lblModifiedUser.Location = New System.Drawing.Point(33, 353)
        Me.extPopupBase.SetNeverResize(Me.lblModifiedUser, False)
        Me.extPopupBase.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CFamilyMemberListBindingSource, "LocalModifiedDate", True))
        Me.lblModifiedDate.Location = New System.Drawing.Point(514, 355)
        Me.extPopupBase.SetNeverResize(Me.lblModifiedDate, False)
        Me.extPopupBase.SetRequired(Me.lblModifiedDate, False)
        Me.lblModifiedDate.Size = New System.Drawing.Size(76, 12)
        Me.lblModifiedDate.UseMnemonic = False
        '
        'grpMemberType
        '
        Me.grpMemberType.AutoSize = True
        Me.grpMemberType.Controls.Add(Me.rdoEndorser)
        Me.grpMemberType.Controls.Add(Me.rdoProxy)
        Me.grpMemberType.Controls.Add(Me.rdoEndorserAdditional)
        Me.grpMemberType.ForeColor = System.Drawing.Color.Black
        Me.grpMemberType.Location = New System.Drawing.Point(420, 53)
        Me.grpMemberType.Name = "grpMemberType"
        Me.grpMemberType.Size = New System.Drawing.Size(162, 106)
        Me.grpMemberType.TabIndex = 15
        Me.grpMemberType.TabStop = False
        Me.grpMemberType.Text = "Member Type"
        '
        'rdoEndorser
        '
        Me.rdoEndorser.AutoSize = True
        Me.rdoEndorser.CanBeNull = False
        Me.rdoEndorser.ChildControl = Nothing
        Me.rdoEndorser.ControlName = Nothing
        Me.rdoEndorser.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.CFamilyMemberListBindingSource, "ParentGuardianIn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.rdoEndorser.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rdoEndorser.ForeColor = System.Drawing.Color.Black
        Me.rdoEndorser.Location = New System.Drawing.Point(13, 17)
        Me.rdoEndorser.Name = "rdoEndorser"
        Me.rdoEndorser.ReadOnly = False
        Me.rdoEndorser.Size = New System.Drawing.Size(68, 17)
        Me.rdoEndorser.StillToggling = False
        Me.rdoEndorser.TabIndex = 0
        Me.rdoEndorser.Text = "Endorser"
        Me.extPopupBase.SetToggle(Me.rdoEndorser, False)
        Me.rdoEndorser.Toggling = False
        '
        'CFamilyMemberListBindingSource
        '
        Me.CFamilyMemberListBindingSource.DataMember = "cFamilyMemberList"
        Me.CFamilyMemberListBindingSource.DataSource = Me.bsBenefitFamily
        '
        'bsBenefitFamily
        '
        Me.bsBenefitFamily.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamily)
        '
        'rdoProxy
        '
        Me.rdoProxy.CanBeNull = False
        Me.rdoProxy.ChildControl = Nothing
        Me.rdoProxy.ControlName = Nothing
        Me.rdoProxy.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.CFamilyMemberListBindingSource, "ProxyIn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.rdoProxy.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rdoProxy.ForeColor = System.Drawing.Color.Black
        Me.rdoProxy.Location = New System.Drawing.Point(13, 67)
        Me.rdoProxy.Name = "rdoProxy"
        Me.rdoProxy.ReadOnly = False
        Me.rdoProxy.Size = New System.Drawing.Size(77, 20)
        Me.rdoProxy.StillToggling = False
        Me.rdoProxy.TabIndex = 4
        Me.rdoProxy.Text = "Proxy"
        Me.extPopupBase.SetToggle(Me.rdoProxy, False)
        Me.rdoProxy.Toggling = False
        '
        'rdoEndorserAdditional
        '
        Me.rdoEndorserAdditional.AutoSize = True
        Me.rdoEndorserAdditional.CanBeNull = False
        Me.rdoEndorserAdditional.ChildControl = Nothing
        Me.rdoEndorserAdditional.ControlName = Nothing
        Me.rdoEndorserAdditional.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.CFamilyMemberListBindingSource, "ParentGuardian2In", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.rdoEndorserAdditional.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rdoEndorserAdditional.ForeColor = System.Drawing.Color.Black
        Me.rdoEndorserAdditional.Location = New System.Drawing.Point(13, 35)
        Me.rdoEndorserAdditional.Name = "rdoEndorserAdditional"
        Me.rdoEndorserAdditional.ReadOnly = False
        Me.rdoEndorserAdditional.Size = New System.Drawing.Size(118, 17)
        Me.rdoEndorserAdditional.StillToggling = False
        Me.rdoEndorserAdditional.TabIndex = 2
        Me.rdoEndorserAdditional.Text = "Additional Endorser"
        Me.extPopupBase.SetToggle(Me.rdoEndorserAdditional, False)
        Me.rdoEndorserAdditional.Toggling = False
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(512, 316)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnAddToAlias
        '
        Me.btnAddToAlias.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnAddToAlias.Location = New System.Drawing.Point(0, 72)
        Me.btnAddToAlias.Name = "btnAddToAlias"
        Me.btnAddToAlias.Size = New System.Drawing.Size(68, 35)
        Me.btnAddToAlias.TabIndex = 2
        Me.btnAddToAlias.Text = "Add To A&liases"
        Me.btnAddToAlias.UseVisualStyleBackColor = False
        '
        'lblSpecialNeeds
        '
        Me.lblSpecialNeeds.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblSpecialNeeds.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpecialNeeds.Location = New System.Drawing.Point(97, 216)
        Me.lblSpecialNeeds.Name = "lblSpecialNeeds"
        Me.extPopupBase.SetNeverResize(Me.lblSpecialNeeds, False)
        Me.extPopupBase.SetRequired(Me.lblSpecialNeeds, False)
        Me.lblSpecialNeeds.Size = New System.Drawing.Size(82, 20)
        Me.lblSpecialNeeds.TabIndex = 13
        Me.lblSpecialNeeds.Text = "Special Needs"
        Me.lblSpecialNeeds.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSpecialNeeds.UseMnemonic = False
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnDelete.Location = New System.Drawing.Point(0, 3)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(68, 24)
        Me.btnDelete.TabIndex = 0
        Me.btnDelete.Text = "&Delete"
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnMakeParticipant
        '
        Me.btnMakeParticipant.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMakeParticipant.Location = New System.Drawing.Point(0, 32)
        Me.btnMakeParticipant.Name = "btnMakeParticipant"
        Me.btnMakeParticipant.Size = New System.Drawing.Size(68, 35)
        Me.btnMakeParticipant.TabIndex = 1
        Me.btnMakeParticipant.Text = "&Make Participant"
        Me.btnMakeParticipant.UseVisualStyleBackColor = False
        '
        'lblFirstName
        '
        Me.lblFirstName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblFirstName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFirstName.Location = New System.Drawing.Point(105, 60)
        Me.lblFirstName.Name = "lblFirstName"
        Me.extPopupBase.SetNeverResize(Me.lblFirstName, False)
        Me.extPopupBase.SetRequired(Me.lblFirstName, False)
        Me.lblFirstName.Size = New System.Drawing.Size(76, 20)
        Me.lblFirstName.TabIndex = 5
        Me.lblFirstName.Text = "First Name"
        Me.lblFirstName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFirstName.UseMnemonic = False
        '
        'lblSuffix
        '
        Me.lblSuffix.Location = New System.Drawing.Point(105, 135)
        Me.lblSuffix.Name = "lblSuffix"
        Me.extPopupBase.SetNeverResize(Me.lblSuffix, False)
        Me.extPopupBase.SetRequired(Me.lblSuffix, False)
        Me.lblSuffix.Size = New System.Drawing.Size(76, 20)
        Me.lblSuffix.TabIndex = 11
        Me.lblSuffix.Text = "Suffix"
        Me.lblSuffix.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSuffix.UseMnemonic = False
        '
        'lblMiddleName
        '
        Me.lblMiddleName.Location = New System.Drawing.Point(105, 85)
        Me.lblMiddleName.Name = "lblMiddleName"
        Me.extPopupBase.SetNeverResize(Me.lblMiddleName, False)
        Me.extPopupBase.SetRequired(Me.lblMiddleName, False)
        Me.lblMiddleName.Size = New System.Drawing.Size(76, 20)
        Me.lblMiddleName.TabIndex = 7
        Me.lblMiddleName.Text = "Middle Name"
        Me.lblMiddleName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMiddleName.UseMnemonic = False
        '
        'lblLastName
        '
        Me.lblLastName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblLastName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLastName.Location = New System.Drawing.Point(105, 110)
        Me.lblLastName.Name = "lblLastName"
        Me.extPopupBase.SetNeverResize(Me.lblLastName, False)
        Me.extPopupBase.SetRequired(Me.lblLastName, False)
        Me.lblLastName.Size = New System.Drawing.Size(76, 20)
        Me.lblLastName.TabIndex = 9
        Me.lblLastName.Text = "Last Name"
        Me.lblLastName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblLastName.UseMnemonic = False
        '
        'llbPersonID
        '
        Me.llbPersonID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llbPersonID.LinkColor = System.Drawing.Color.Blue
        Me.llbPersonID.Location = New System.Drawing.Point(105, 35)
        Me.llbPersonID.Name = "llbPersonID"
        Me.extPopupBase.SetNeverResize(Me.llbPersonID, False)
        Me.extPopupBase.SetRequired(Me.llbPersonID, False)
        Me.llbPersonID.Size = New System.Drawing.Size(76, 20)
        Me.llbPersonID.TabIndex = 0
        Me.llbPersonID.TabStop = True
        Me.llbPersonID.Text = "Person ID:"
        Me.llbPersonID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.llbPersonID.UseMnemonic = False
        '
        'lblPersonIDData
        '
        Me.lblPersonIDData.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CFamilyMemberListBindingSource, "FFMemberID", True))
        Me.lblPersonIDData.Location = New System.Drawing.Point(186, 39)
        Me.lblPersonIDData.Name = "lblPersonIDData"
        Me.extPopupBase.SetNeverResize(Me.lblPersonIDData, False)
        Me.extPopupBase.SetRequired(Me.lblPersonIDData, False)
        Me.lblPersonIDData.Size = New System.Drawing.Size(121, 13)
        Me.lblPersonIDData.TabIndex = 4
        Me.lblPersonIDData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPersonIDData.UseMnemonic = False
        '
        'bsFamilyMember
        '
        Me.bsFamilyMember.DataSource = Me.CFamilyMemberListBindingSource
        '
        'lnkAliases
        '
        Me.lnkAliases.AutoSize = True
        Me.lnkAliases.Location = New System.Drawing.Point(51, 16)
        Me.lnkAliases.Name = "lnkAliases"
        Me.extPopupBase.SetNeverResize(Me.lnkAliases, False)
        Me.extPopupBase.SetRequired(Me.lnkAliases, False)
        Me.lnkAliases.Size = New System.Drawing.Size(40, 13)
        Me.lnkAliases.TabIndex = 11
        Me.lnkAliases.TabStop = True
        Me.lnkAliases.Text = "Aliases"
        Me.lnkAliases.UseMnemonic = False
        '
        'lnkFamilyMemberHistory
        '
        Me.lnkFamilyMemberHistory.AutoSize = True
        Me.lnkFamilyMemberHistory.Location = New System.Drawing.Point(25, 35)
        Me.lnkFamilyMemberHistory.Name = "lnkFamilyMemberHistory"
        Me.extPopupBase.SetNeverResize(Me.lnkFamilyMemberHistory, False)
        Me.extPopupBase.SetRequired(Me.lnkFamilyMemberHistory, False)
        Me.lnkFamilyMemberHistory.Size = New System.Drawing.Size(95, 13)
        Me.lnkFamilyMemberHistory.TabIndex = 12
        Me.lnkFamilyMemberHistory.TabStop = True
        Me.lnkFamilyMemberHistory.Text = "Participant History"
        Me.lnkFamilyMemberHistory.UseMnemonic = False
        '
        'lnkEndorserProxyHistory
        '
        Me.lnkEndorserProxyHistory.AutoSize = True
        Me.lnkEndorserProxyHistory.Location = New System.Drawing.Point(15, 54)
        Me.lnkEndorserProxyHistory.Name = "lnkEndorserProxyHistory"
        Me.extPopupBase.SetNeverResize(Me.lnkEndorserProxyHistory, False)
        Me.extPopupBase.SetRequired(Me.lnkEndorserProxyHistory, False)
        Me.lnkEndorserProxyHistory.Size = New System.Drawing.Size(115, 13)
        Me.lnkEndorserProxyHistory.TabIndex = 13
        Me.lnkEndorserProxyHistory.TabStop = True
        Me.lnkEndorserProxyHistory.Text = "Family Member History"
        Me.lnkEndorserProxyHistory.UseMnemonic = False
        '
        'lnkEnrollment
        '
        Me.lnkEnrollment.AutoSize = True
        Me.lnkEnrollment.Location = New System.Drawing.Point(43, 73)
        Me.lnkEnrollment.Name = "lnkEnrollment"
        Me.extPopupBase.SetNeverResize(Me.lnkEnrollment, False)
        Me.extPopupBase.SetRequired(Me.lnkEnrollment, False)
        Me.lnkEnrollment.Size = New System.Drawing.Size(57, 13)
        Me.lnkEnrollment.TabIndex = 14
        Me.lnkEnrollment.TabStop = True
        Me.lnkEnrollment.Text = "Enrollment"
        Me.lnkEnrollment.UseMnemonic = False
        '
        'pnlNewMember
        '
        Me.pnlNewMember.Controls.Add(Me.btnDisableDOB)
        Me.pnlNewMember.Controls.Add(Me.btnAddToAlias)
        Me.pnlNewMember.Controls.Add(Me.btnMakeParticipant)
        Me.pnlNewMember.Controls.Add(Me.btnDelete)
        Me.pnlNewMember.Location = New System.Drawing.Point(12, 37)
        Me.pnlNewMember.Name = "pnlNewMember"
        Me.pnlNewMember.Size = New System.Drawing.Size(79, 146)
        Me.pnlNewMember.TabIndex = 17
        '
        'btnDisableDOB
        '
        Me.btnDisableDOB.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnDisableDOB.Enabled = False
        Me.btnDisableDOB.Location = New System.Drawing.Point(0, 108)
        Me.btnDisableDOB.Name = "btnDisableDOB"
        Me.btnDisableDOB.Size = New System.Drawing.Size(68, 35)
        Me.btnDisableDOB.TabIndex = 27
        Me.btnDisableDOB.Text = "&Update DOB"
        Me.btnDisableDOB.UseVisualStyleBackColor = False
        '
        'pnlExistingMember
        '
        Me.pnlExistingMember.Controls.Add(Me.btnUpdateDOB)
        Me.pnlExistingMember.Controls.Add(Me.btnMakeNoParticipant)
        Me.pnlExistingMember.Controls.Add(Me.btnEditDelete)
        Me.pnlExistingMember.Controls.Add(Me.btnExistingAliases)
        Me.pnlExistingMember.Controls.Add(Me.btnExistingMakeParticipant)
        Me.pnlExistingMember.Controls.Add(Me.btnChangeType)
        Me.pnlExistingMember.Location = New System.Drawing.Point(12, 12)
        Me.pnlExistingMember.Name = "pnlExistingMember"
        Me.pnlExistingMember.Size = New System.Drawing.Size(90, 220)
        Me.pnlExistingMember.TabIndex = 15
        Me.pnlExistingMember.Visible = False
        '
        'btnUpdateDOB
        '
        Me.btnUpdateDOB.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnUpdateDOB.Location = New System.Drawing.Point(0, 133)
        Me.btnUpdateDOB.Name = "btnUpdateDOB"
        Me.btnUpdateDOB.Size = New System.Drawing.Size(68, 35)
        Me.btnUpdateDOB.TabIndex = 26
        Me.btnUpdateDOB.Text = "&Update DOB"
        Me.btnUpdateDOB.UseVisualStyleBackColor = False
        '
        'btnMakeNoParticipant
        '
        Me.btnMakeNoParticipant.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnMakeNoParticipant.DataBindings.Add(New System.Windows.Forms.Binding("Enabled", Me.CFamilyMemberListBindingSource, "MakeNoParticipantEnable", True))
        Me.btnMakeNoParticipant.Location = New System.Drawing.Point(0, 62)
        Me.btnMakeNoParticipant.Name = "btnMakeNoParticipant"
        Me.btnMakeNoParticipant.Size = New System.Drawing.Size(68, 35)
        Me.btnMakeNoParticipant.TabIndex = 11
        Me.btnMakeNoParticipant.Text = "No Longer Par&ticipant"
        Me.btnMakeNoParticipant.UseVisualStyleBackColor = False
        '
        'btnEditDelete
        '
        Me.btnEditDelete.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnEditDelete.Location = New System.Drawing.Point(0, 3)
        Me.btnEditDelete.Name = "btnEditDelete"
        Me.btnEditDelete.Size = New System.Drawing.Size(68, 24)
        Me.btnEditDelete.TabIndex = 7
        Me.btnEditDelete.Text = "&Delete"
        Me.btnEditDelete.UseVisualStyleBackColor = False
        '
        'btnExistingAliases
        '
        Me.btnExistingAliases.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnExistingAliases.Location = New System.Drawing.Point(0, 98)
        Me.btnExistingAliases.Name = "btnExistingAliases"
        Me.btnExistingAliases.Size = New System.Drawing.Size(68, 35)
        Me.btnExistingAliases.TabIndex = 9
        Me.btnExistingAliases.Text = "Add To A&liases"
        Me.btnExistingAliases.UseVisualStyleBackColor = False
        '
        'btnExistingMakeParticipant
        '
        Me.btnExistingMakeParticipant.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnExistingMakeParticipant.Location = New System.Drawing.Point(0, 27)
        Me.btnExistingMakeParticipant.Name = "btnExistingMakeParticipant"
        Me.btnExistingMakeParticipant.Size = New System.Drawing.Size(68, 35)
        Me.btnExistingMakeParticipant.TabIndex = 8
        Me.btnExistingMakeParticipant.Text = "&Make Participant"
        Me.btnExistingMakeParticipant.UseVisualStyleBackColor = False
        '
        'btnChangeType
        '
        Me.btnChangeType.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btnChangeType.Location = New System.Drawing.Point(0, 169)
        Me.btnChangeType.Name = "btnChangeType"
        Me.btnChangeType.Size = New System.Drawing.Size(68, 48)
        Me.btnChangeType.TabIndex = 10
        Me.btnChangeType.Text = "Change Member T&ype"
        Me.btnChangeType.UseVisualStyleBackColor = False
        '
        'grpLinks
        '
        Me.grpLinks.Controls.Add(Me.lnkEnrollment)
        Me.grpLinks.Controls.Add(Me.lnkEndorserProxyHistory)
        Me.grpLinks.Controls.Add(Me.lnkFamilyMemberHistory)
        Me.grpLinks.Controls.Add(Me.lnkAliases)
        Me.grpLinks.Location = New System.Drawing.Point(12, 235)
        Me.grpLinks.Name = "grpLinks"
        Me.grpLinks.Size = New System.Drawing.Size(145, 103)
        Me.grpLinks.TabIndex = 16
        Me.grpLinks.TabStop = False
        Me.grpLinks.Text = "Links"
        Me.grpLinks.Visible = False
        '
        'grpEditMemberType
        '
        Me.grpEditMemberType.AutoSize = True
        Me.grpEditMemberType.Controls.Add(Me.rdoEditInactiveProxy)
        Me.grpEditMemberType.Controls.Add(Me.rdoEditInactiveEndorser)
        Me.grpEditMemberType.Controls.Add(Me.rdoEditEndorser)
        Me.grpEditMemberType.Controls.Add(Me.rdoEditProxy)
        Me.grpEditMemberType.Controls.Add(Me.rdoEditAdditionalEndorser)
        Me.grpEditMemberType.Location = New System.Drawing.Point(421, 53)
        Me.grpEditMemberType.Name = "grpEditMemberType"
        Me.grpEditMemberType.Size = New System.Drawing.Size(161, 142)
        Me.grpEditMemberType.TabIndex = 17
        Me.grpEditMemberType.TabStop = False
        Me.grpEditMemberType.Text = "Member Type"
        Me.grpEditMemberType.Visible = False
        '
        'rdoEditInactiveProxy
        '
        Me.rdoEditInactiveProxy.CanBeNull = False
        Me.rdoEditInactiveProxy.ChildControl = Nothing
        Me.rdoEditInactiveProxy.ControlName = Nothing
        Me.rdoEditInactiveProxy.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.CFamilyMemberListBindingSource, "IsInactiveProxy", True))
        Me.rdoEditInactiveProxy.Enabled = False
        Me.rdoEditInactiveProxy.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rdoEditInactiveProxy.Location = New System.Drawing.Point(13, 103)
        Me.rdoEditInactiveProxy.Name = "rdoEditInactiveProxy"
        Me.rdoEditInactiveProxy.ReadOnly = False
        Me.rdoEditInactiveProxy.Size = New System.Drawing.Size(126, 20)
        Me.rdoEditInactiveProxy.StillToggling = False
        Me.rdoEditInactiveProxy.TabIndex = 19
        Me.rdoEditInactiveProxy.Text = "Inactive Proxy"
        Me.extPopupBase.SetToggle(Me.rdoEditInactiveProxy, False)
        Me.rdoEditInactiveProxy.Toggling = False
        '
        'rdoEditInactiveEndorser
        '
        Me.rdoEditInactiveEndorser.AutoSize = True
        Me.rdoEditInactiveEndorser.CanBeNull = False
        Me.rdoEditInactiveEndorser.ChildControl = Nothing
        Me.rdoEditInactiveEndorser.ControlName = Nothing
        Me.rdoEditInactiveEndorser.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.CFamilyMemberListBindingSource, "IsInactiveEndorser", True))
        Me.rdoEditInactiveEndorser.Enabled = False
        Me.rdoEditInactiveEndorser.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rdoEditInactiveEndorser.Location = New System.Drawing.Point(13, 63)
        Me.rdoEditInactiveEndorser.Name = "rdoEditInactiveEndorser"
        Me.rdoEditInactiveEndorser.ReadOnly = False
        Me.rdoEditInactiveEndorser.Size = New System.Drawing.Size(110, 17)
        Me.rdoEditInactiveEndorser.StillToggling = False
        Me.rdoEditInactiveEndorser.TabIndex = 17
        Me.rdoEditInactiveEndorser.Text = "Inactive Endorser"
        Me.extPopupBase.SetToggle(Me.rdoEditInactiveEndorser, False)
        Me.rdoEditInactiveEndorser.Toggling = False
        '
        'rdoEditEndorser
        '
        Me.rdoEditEndorser.AutoSize = True
        Me.rdoEditEndorser.CanBeNull = False
        Me.rdoEditEndorser.ChildControl = Nothing
        Me.rdoEditEndorser.ControlName = Nothing
        Me.rdoEditEndorser.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.CFamilyMemberListBindingSource, "IsEndorser", True))
        Me.rdoEditEndorser.Enabled = False
        Me.rdoEditEndorser.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rdoEditEndorser.Location = New System.Drawing.Point(13, 23)
        Me.rdoEditEndorser.Name = "rdoEditEndorser"
        Me.rdoEditEndorser.ReadOnly = False
        Me.rdoEditEndorser.Size = New System.Drawing.Size(68, 17)
        Me.rdoEditEndorser.StillToggling = False
        Me.rdoEditEndorser.TabIndex = 15
        Me.rdoEditEndorser.Text = "Endorser"
        Me.extPopupBase.SetToggle(Me.rdoEditEndorser, False)
        Me.rdoEditEndorser.Toggling = False
        '
        'rdoEditProxy
        '
        Me.rdoEditProxy.CanBeNull = False
        Me.rdoEditProxy.ChildControl = Nothing
        Me.rdoEditProxy.ControlName = Nothing
        Me.rdoEditProxy.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.CFamilyMemberListBindingSource, "IsProxy", True))
        Me.rdoEditProxy.Enabled = False
        Me.rdoEditProxy.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rdoEditProxy.Location = New System.Drawing.Point(13, 83)
        Me.rdoEditProxy.Name = "rdoEditProxy"
        Me.rdoEditProxy.ReadOnly = False
        Me.rdoEditProxy.Size = New System.Drawing.Size(77, 20)
        Me.rdoEditProxy.StillToggling = False
        Me.rdoEditProxy.TabIndex = 18
        Me.rdoEditProxy.Text = "Proxy"
        Me.extPopupBase.SetToggle(Me.rdoEditProxy, False)
        Me.rdoEditProxy.Toggling = False
        '
        'rdoEditAdditionalEndorser
        '
        Me.rdoEditAdditionalEndorser.AutoSize = True
        Me.rdoEditAdditionalEndorser.CanBeNull = False
        Me.rdoEditAdditionalEndorser.ChildControl = Nothing
        Me.rdoEditAdditionalEndorser.ControlName = Nothing
        Me.rdoEditAdditionalEndorser.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.CFamilyMemberListBindingSource, "IsAdditionalEndorser", True))
        Me.rdoEditAdditionalEndorser.Enabled = False
        Me.rdoEditAdditionalEndorser.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.rdoEditAdditionalEndorser.Location = New System.Drawing.Point(13, 43)
        Me.rdoEditAdditionalEndorser.Name = "rdoEditAdditionalEndorser"
        Me.rdoEditAdditionalEndorser.ReadOnly = False
        Me.rdoEditAdditionalEndorser.Size = New System.Drawing.Size(118, 17)
        Me.rdoEditAdditionalEndorser.StillToggling = False
        Me.rdoEditAdditionalEndorser.TabIndex = 16
        Me.rdoEditAdditionalEndorser.Text = "Additional Endorser"
        Me.extPopupBase.SetToggle(Me.rdoEditAdditionalEndorser, False)
        Me.rdoEditAdditionalEndorser.Toggling = False
        '
        'txtSpecialNeeds
        '
        Me.extPopupBase.SetCanBeNegative(Me.txtSpecialNeeds, False)
        Me.txtSpecialNeeds.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CFamilyMemberListBindingSource, "SpecialNeeds", True))
        Me.extPopupBase.SetIntegerLength(Me.txtSpecialNeeds, CType(0, Byte))
        Me.txtSpecialNeeds.Location = New System.Drawing.Point(186, 219)
        Me.txtSpecialNeeds.MaxLength = 200
        Me.txtSpecialNeeds.Multiline = True
        Me.txtSpecialNeeds.Name = "txtSpecialNeeds"
        Me.txtSpecialNeeds.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSpecialNeeds.Size = New System.Drawing.Size(229, 120)
        Me.txtSpecialNeeds.TabIndex = 6
        Me.extPopupBase.SetValueType(Me.txtSpecialNeeds, TALMEBEX.Infrastructure.Control.AcceptedType.text)
        '
        'txtFirstName
        '
        Me.extPopupBase.SetCanBeNegative(Me.txtFirstName, False)
        Me.txtFirstName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CFamilyMemberListBindingSource, "FirstName", True))
        Me.extPopupBase.SetIntegerLength(Me.txtFirstName, CType(0, Byte))
        Me.txtFirstName.Location = New System.Drawing.Point(186, 60)
        Me.txtFirstName.MaxLength = 30
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(188, 20)
        Me.txtFirstName.TabIndex = 1
        Me.extPopupBase.SetValueType(Me.txtFirstName, TALMEBEX.Infrastructure.Control.AcceptedType.text)
        '
        'txtMiddleName
        '
        Me.extPopupBase.SetCanBeNegative(Me.txtMiddleName, False)
        Me.txtMiddleName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CFamilyMemberListBindingSource, "MiddleName", True))
        Me.txtMiddleName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.extPopupBase.SetIntegerLength(Me.txtMiddleName, CType(0, Byte))
        Me.txtMiddleName.Location = New System.Drawing.Point(186, 85)
        Me.txtMiddleName.MaxLength = 30
        Me.txtMiddleName.Name = "txtMiddleName"
        Me.txtMiddleName.Size = New System.Drawing.Size(188, 20)
        Me.txtMiddleName.TabIndex = 2
        Me.extPopupBase.SetValueType(Me.txtMiddleName, TALMEBEX.Infrastructure.Control.AcceptedType.text)
        '
        'txtSuffix
        '
        Me.extPopupBase.SetCanBeNegative(Me.txtSuffix, False)
        Me.txtSuffix.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CFamilyMemberListBindingSource, "LastNameSuffix", True))
        Me.txtSuffix.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.extPopupBase.SetIntegerLength(Me.txtSuffix, CType(0, Byte))
        Me.txtSuffix.Location = New System.Drawing.Point(186, 135)
        Me.txtSuffix.MaxLength = 4
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.Size = New System.Drawing.Size(36, 20)
        Me.txtSuffix.TabIndex = 4
        Me.extPopupBase.SetValueType(Me.txtSuffix, TALMEBEX.Infrastructure.Control.AcceptedType.text)
        '
        'txtLastName
        '
        Me.extPopupBase.SetCanBeNegative(Me.txtLastName, False)
        Me.txtLastName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CFamilyMemberListBindingSource, "LastName", True))
        Me.extPopupBase.SetIntegerLength(Me.txtLastName, CType(0, Byte))
        Me.txtLastName.Location = New System.Drawing.Point(186, 110)
        Me.txtLastName.MaxLength = 30
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(188, 20)
        Me.txtLastName.TabIndex = 3
        Me.extPopupBase.SetValueType(Me.txtLastName, TALMEBEX.Infrastructure.Control.AcceptedType.text)
        '
        'lblOldParticipantID
        '
        Me.lblOldParticipantID.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblOldParticipantID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOldParticipantID.Location = New System.Drawing.Point(348, 19)
        Me.lblOldParticipantID.Name = "lblOldParticipantID"
        Me.extPopupBase.SetNeverResize(Me.lblOldParticipantID, False)
        Me.extPopupBase.SetRequired(Me.lblOldParticipantID, False)
        Me.lblOldParticipantID.Size = New System.Drawing.Size(98, 20)
        Me.lblOldParticipantID.TabIndex = 21
        Me.lblOldParticipantID.Text = "Old Participant ID:"
        Me.lblOldParticipantID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOldParticipantID.UseMnemonic = False
        '
        'lblOldParticipantIDData
        '
        Me.lblOldParticipantIDData.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CFamilyMemberListBindingSource, "OldMemberID", True))
        Me.lblOldParticipantIDData.Location = New System.Drawing.Point(452, 23)
        Me.lblOldParticipantIDData.Name = "lblOldParticipantIDData"
        Me.extPopupBase.SetNeverResize(Me.lblOldParticipantIDData, False)
        Me.extPopupBase.SetRequired(Me.lblOldParticipantIDData, False)
        Me.lblOldParticipantIDData.Size = New System.Drawing.Size(121, 13)
        Me.lblOldParticipantIDData.TabIndex = 22
        Me.lblOldParticipantIDData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOldParticipantIDData.UseMnemonic = False
        '
        'lblBirthDate
        '
        Me.lblBirthDate.Location = New System.Drawing.Point(105, 162)
        Me.lblBirthDate.Name = "lblBirthDate"
        Me.extPopupBase.SetNeverResize(Me.lblBirthDate, False)
        Me.extPopupBase.SetRequired(Me.lblBirthDate, False)
        Me.lblBirthDate.Size = New System.Drawing.Size(76, 20)
        Me.lblBirthDate.TabIndex = 23
        Me.lblBirthDate.Text = "Date of Birth"
        Me.lblBirthDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBirthDate.UseMnemonic = False
        '
        'lblAgeData
        '
        Me.lblAgeData.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblAgeData.Location = New System.Drawing.Point(285, 163)
        Me.lblAgeData.Name = "lblAgeData"
        Me.extPopupBase.SetNeverResize(Me.lblAgeData, False)
        Me.extPopupBase.SetRequired(Me.lblAgeData, False)
        Me.lblAgeData.Size = New System.Drawing.Size(130, 20)
        Me.lblAgeData.TabIndex = 24
        Me.lblAgeData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAgeData.UseMnemonic = False
        '
        'lblHideMember
        '
        Me.lblHideMember.AutoSize = True
        Me.lblHideMember.Location = New System.Drawing.Point(112, 192)
        Me.lblHideMember.Name = "lblHideMember"
        Me.extPopupBase.SetNeverResize(Me.lblHideMember, False)
        Me.extPopupBase.SetRequired(Me.lblHideMember, False)
        Me.lblHideMember.Size = New System.Drawing.Size(69, 13)
        Me.lblHideMember.TabIndex = 26
        Me.lblHideMember.Text = "Hide Member"
        Me.lblHideMember.UseMnemonic = False
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'dtmBirthDate
        '
        Me.dtmBirthDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.nullableDateonly
        Me.dtmBirthDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.dtmBirthDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.dtmBirthDate.CanBeNull = False
        Me.dtmBirthDate.CustomFormat = "MM/dd/yyyy"
        Me.dtmBirthDate.DataBindings.Add(New System.Windows.Forms.Binding("nullableDateonly", Me.CFamilyMemberListBindingSource, "BirthDtDate", True))
        Me.dtmBirthDate.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmBirthDate.DateOnly = New Date(2012, 12, 4, 0, 0, 0, 0)
        Me.dtmBirthDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateOnly
        Me.dtmBirthDate.IncompleteDate = False
        Me.dtmBirthDate.Location = New System.Drawing.Point(186, 162)
        Me.dtmBirthDate.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmBirthDate.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmBirthDate.Name = "dtmBirthDate"
        Me.dtmBirthDate.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmBirthDate.Offset = New System.DateTimeOffset(2012, 12, 4, 15, 17, 19, 0, System.TimeSpan.Parse("-06:00:00"))
        Me.dtmBirthDate.ReadOnly = False
        Me.dtmBirthDate.Size = New System.Drawing.Size(95, 20)
        Me.dtmBirthDate.SuppressValidation = False
        Me.dtmBirthDate.TabIndex = 5
        Me.dtmBirthDate.UseTime = False
        Me.dtmBirthDate.UseUTC = False
        Me.dtmBirthDate.UsingShortDate = False
        Me.dtmBirthDate.Value = New Date(2012, 12, 4, 15, 17, 19, 0)
        '
        'cboHideReason
        '
        Me.cboHideReason.AllowNull = False
        Me.cboHideReason.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.CFamilyMemberListBindingSource, "HideReasonCd", True))
        Me.cboHideReason.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHideReason.FormattingEnabled = True
        Me.cboHideReason.Location = New System.Drawing.Point(186, 189)
        Me.cboHideReason.MyActiveList = Nothing
        Me.cboHideReason.MyList = Nothing
        Me.cboHideReason.Name = "cboHideReason"
        Me.cboHideReason.ReadOnly = False
        Me.cboHideReason.Size = New System.Drawing.Size(177, 21)
        Me.cboHideReason.TabIndex = 25
        Me.cboHideReason.Type = TALMEBEX.Infrastructure.Control.AcceptedType.text
        '
        'NewMember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(613, 395)
        Me.Controls.Add(Me.lblHideMember)
        Me.Controls.Add(Me.cboHideReason)
        Me.Controls.Add(Me.lblAgeData)
        Me.Controls.Add(Me.dtmBirthDate)
        Me.Controls.Add(Me.lblBirthDate)
        Me.Controls.Add(Me.lblOldParticipantIDData)
        Me.Controls.Add(Me.lblOldParticipantID)
        Me.Controls.Add(Me.grpEditMemberType)
        Me.Controls.Add(Me.grpLinks)
        Me.Controls.Add(Me.pnlExistingMember)
        Me.Controls.Add(Me.lblPersonIDData)
        Me.Controls.Add(Me.txtSpecialNeeds)
        Me.Controls.Add(Me.grpMemberType)
        Me.Controls.Add(Me.txtFirstName)
        Me.Controls.Add(Me.lblSpecialNeeds)
        Me.Controls.Add(Me.pnlNewMember)
        Me.Controls.Add(Me.txtMiddleName)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblFirstName)
        Me.Controls.Add(Me.txtSuffix)
        Me.Controls.Add(Me.txtLastName)
        Me.Controls.Add(Me.lblSuffix)
        Me.Controls.Add(Me.lblMiddleName)
        Me.Controls.Add(Me.lblLastName)
        Me.Controls.Add(Me.llbPersonID)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/New_Member_Proxy_Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "NewMember"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Member/Proxy"
        Me.Controls.SetChildIndex(Me.llbPersonID, 0)
        Me.Controls.SetChildIndex(Me.lblLastName, 0)
        Me.Controls.SetChildIndex(Me.lblMiddleName, 0)
        Me.Controls.SetChildIndex(Me.lblSuffix, 0)
        Me.Controls.SetChildIndex(Me.txtLastName, 0)
        Me.Controls.SetChildIndex(Me.txtSuffix, 0)
        Me.Controls.SetChildIndex(Me.lblFirstName, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.txtMiddleName, 0)
        Me.Controls.SetChildIndex(Me.pnlNewMember, 0)
        Me.Controls.SetChildIndex(Me.lblSpecialNeeds, 0)
        Me.Controls.SetChildIndex(Me.txtFirstName, 0)
        Me.Controls.SetChildIndex(Me.grpMemberType, 0)
        Me.Controls.SetChildIndex(Me.txtSpecialNeeds, 0)
        Me.Controls.SetChildIndex(Me.lblPersonIDData, 0)
        Me.Controls.SetChildIndex(Me.pnlExistingMember, 0)
        Me.Controls.SetChildIndex(Me.grpLinks, 0)
        Me.Controls.SetChildIndex(Me.grpEditMemberType, 0)
        Me.Controls.SetChildIndex(Me.lblOldParticipantID, 0)
        Me.Controls.SetChildIndex(Me.lblOldParticipantIDData, 0)
        Me.Controls.SetChildIndex(Me.lblBirthDate, 0)
        Me.Controls.SetChildIndex(Me.dtmBirthDate, 0)
        Me.Controls.SetChildIndex(Me.lblAgeData, 0)
        Me.Controls.SetChildIndex(Me.cboHideReason, 0)
        Me.Controls.SetChildIndex(Me.lblHideMember, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.grpMemberType.ResumeLayout(False)
        Me.grpMemberType.PerformLayout()
        CType(Me.CFamilyMemberListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsBenefitFamily, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsFamilyMember, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNewMember.ResumeLayout(False)
        Me.pnlExistingMember.ResumeLayout(False)
        Me.grpLinks.ResumeLayout(False)
        Me.grpLinks.PerformLayout()
        Me.grpEditMemberType.ResumeLayout(False)
        Me.grpEditMemberType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpMemberType As System.Windows.Forms.GroupBox
    Friend WithEvents rdoEndorser As TALMEBEX.Infrastructure.Control.ToggleRadioButton
    Friend WithEvents rdoProxy As TALMEBEX.Infrastructure.Control.ToggleRadioButton
    Friend WithEvents rdoEndorserAdditional As TALMEBEX.Infrastructure.Control.ToggleRadioButton
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtSpecialNeeds As System.Windows.Forms.TextBox
    Friend WithEvents btnAddToAlias As System.Windows.Forms.Button
    Friend WithEvents txtFirstName As System.Windows.Forms.TextBox
    Friend WithEvents lblSpecialNeeds As System.Windows.Forms.Label
    Friend WithEvents txtMiddleName As System.Windows.Forms.TextBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnMakeParticipant As System.Windows.Forms.Button
    Friend WithEvents lblFirstName As System.Windows.Forms.Label
    Friend WithEvents txtSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtLastName As System.Windows.Forms.TextBox
    Friend WithEvents lblSuffix As System.Windows.Forms.Label
    Friend WithEvents lblMiddleName As System.Windows.Forms.Label
    Friend WithEvents lblLastName As System.Windows.Forms.Label
    Friend WithEvents llbPersonID As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPersonIDData As System.Windows.Forms.Label
    Friend WithEvents bsBenefitFamily As System.Windows.Forms.BindingSource
    Friend WithEvents bsFamilyMember As System.Windows.Forms.BindingSource
    Friend WithEvents CFamilyMemberListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents extPopupBase As TALMEBEX.Infrastructure.Control.WICExtender
    Friend WithEvents pnlNewMember As System.Windows.Forms.Panel
    Friend WithEvents pnlExistingMember As System.Windows.Forms.Panel
    Friend WithEvents btnExistingAliases As System.Windows.Forms.Button
    Friend WithEvents btnExistingMakeParticipant As System.Windows.Forms.Button
    Friend WithEvents btnChangeType As System.Windows.Forms.Button
    Friend WithEvents grpLinks As System.Windows.Forms.GroupBox
    Friend WithEvents lnkEndorserProxyHistory As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkFamilyMemberHistory As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkAliases As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkEnrollment As System.Windows.Forms.LinkLabel
    Friend WithEvents btnEditDelete As System.Windows.Forms.Button
    Friend WithEvents grpEditMemberType As System.Windows.Forms.GroupBox
    Friend WithEvents rdoEditInactiveProxy As TALMEBEX.Infrastructure.Control.ToggleRadioButton
    Friend WithEvents rdoEditInactiveEndorser As TALMEBEX.Infrastructure.Control.ToggleRadioButton
    Friend WithEvents rdoEditEndorser As TALMEBEX.Infrastructure.Control.ToggleRadioButton
    Friend WithEvents rdoEditProxy As TALMEBEX.Infrastructure.Control.ToggleRadioButton
    Friend WithEvents rdoEditAdditionalEndorser As TALMEBEX.Infrastructure.Control.ToggleRadioButton
    Friend WithEvents lblOldParticipantID As System.Windows.Forms.Label
    Friend WithEvents lblOldParticipantIDData As System.Windows.Forms.Label
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents lblBirthDate As System.Windows.Forms.Label
    Friend WithEvents dtmBirthDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents btnMakeNoParticipant As System.Windows.Forms.Button
    Friend WithEvents lblAgeData As System.Windows.Forms.Label
    Friend WithEvents btnUpdateDOB As System.Windows.Forms.Button
    Friend WithEvents btnDisableDOB As System.Windows.Forms.Button
    Friend WithEvents cboHideReason As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblHideMember As System.Windows.Forms.Label

End Class
