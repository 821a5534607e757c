<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParticipantCategory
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
        Me.components = New System.ComponentModel.Container()
        Me.chkMiscarriage = New TALMEBEX.Infrastructure.Control.ToggleCheckBox()
        Me.CParticipantListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsFamilyMember = New System.Windows.Forms.BindingSource(Me.components)
        Me.CFamilyMemberListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsFamily = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblMiscarriage = New System.Windows.Forms.Label()
        Me.cboCategory = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.CParticipantTypeListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsParticipant = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblNameData = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.bsParticpantType = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnCheckEligibilty = New System.Windows.Forms.Button()
        Me.btnCheckBack = New System.Windows.Forms.Button()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        CType(Me.CParticipantListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsFamilyMember, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CFamilyMemberListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsFamily, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CParticipantTypeListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsParticpantType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.CParticipantListBindingSource, "ModifiedUserName", True))
        Me.lblModifiedUser.Location = New System.Drawing.Point(31, 354)
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.CParticipantListBindingSource, "LocalModifiedDate", True))
        Me.lblModifiedDate.Location = New System.Drawing.Point(512, 354)
        '
        'chkMiscarriage
        '
        Me.chkMiscarriage.ActiveControl = False
        Me.chkMiscarriage.AllowNull = True
        Me.chkMiscarriage.AutoSize = True
        Me.chkMiscarriage.ChildControl = Nothing
        Me.chkMiscarriage.ControlName = Nothing
        Me.chkMiscarriage.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Selected", Me.CParticipantListBindingSource, "MiscarriageIn", True))
        Me.chkMiscarriage.Location = New System.Drawing.Point(246, 130)
        Me.chkMiscarriage.Name = "chkMiscarriage"
        Me.chkMiscarriage.ReadOnly = False
        Me.chkMiscarriage.Reverse = False
        Me.chkMiscarriage.Size = New System.Drawing.Size(15, 14)
        Me.chkMiscarriage.TabIndex = 32
        Me.chkMiscarriage.UseVisualStyleBackColor = True
        '
        'CParticipantListBindingSource
        '
        Me.CParticipantListBindingSource.DataMember = "cParticipantList"
        Me.CParticipantListBindingSource.DataSource = Me.bsFamilyMember
        '
        'bsFamilyMember
        '
        Me.bsFamilyMember.DataSource = Me.CFamilyMemberListBindingSource
        '
        'CFamilyMemberListBindingSource
        '
        Me.CFamilyMemberListBindingSource.DataMember = "cFamilyMemberList"
        Me.CFamilyMemberListBindingSource.DataSource = Me.bsFamily
        '
        'bsFamily
        '
        Me.bsFamily.DataMember = "cBenefitFamilyList"
        Me.bsFamily.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamilyDatasetEntity)
        '
        'lblMiscarriage
        '
        Me.lblMiscarriage.AutoSize = True
        Me.lblMiscarriage.Location = New System.Drawing.Point(156, 131)
        Me.lblMiscarriage.Name = "lblMiscarriage"
        Me.lblMiscarriage.Size = New System.Drawing.Size(61, 13)
        Me.lblMiscarriage.TabIndex = 31
        Me.lblMiscarriage.Text = "Miscarriage"
        Me.lblMiscarriage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboCategory
        '
        Me.cboCategory.AllowNull = False
        Me.cboCategory.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.CParticipantTypeListBindingSource, "ParticipantTypeCD", True))
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.FormattingEnabled = True
        Me.cboCategory.Location = New System.Drawing.Point(290, 81)
        Me.cboCategory.MyActiveList = Nothing
        Me.cboCategory.MyList = Nothing
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.ReadOnly = False
        Me.cboCategory.Size = New System.Drawing.Size(180, 21)
        Me.cboCategory.TabIndex = 30
        Me.cboCategory.Type = TALMEBEX.Infrastructure.Control.AcceptedType.low
        '
        'CParticipantTypeListBindingSource
        '
        Me.CParticipantTypeListBindingSource.DataMember = "cParticipantTypeList"
        Me.CParticipantTypeListBindingSource.DataSource = Me.bsParticipant
        '
        'bsParticipant
        '
        Me.bsParticipant.DataSource = Me.CParticipantListBindingSource
        '
        'lblNameData
        '
        Me.lblNameData.AutoEllipsis = True
        Me.lblNameData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsFamilyMember, "FullNameFirstNameFirst", True))
        Me.lblNameData.Location = New System.Drawing.Point(54, 33)
        Me.lblNameData.Name = "lblNameData"
        Me.lblNameData.Size = New System.Drawing.Size(547, 13)
        Me.lblNameData.TabIndex = 29
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Location = New System.Drawing.Point(15, 33)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.lblName.TabIndex = 28
        Me.lblName.Text = "Name:"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(512, 299)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 27
        Me.btnNext.Text = "Ne&xt"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(431, 299)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(75, 23)
        Me.btnBack.TabIndex = 26
        Me.btnBack.Text = "&Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'lblCategory
        '
        Me.lblCategory.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCategory.ForeColor = System.Drawing.Color.Red
        Me.lblCategory.Location = New System.Drawing.Point(137, 81)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(124, 20)
        Me.lblCategory.TabIndex = 25
        Me.lblCategory.Text = "*Participant Category"
        Me.lblCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'bsParticpantType
        '
        Me.bsParticpantType.DataSource = Me.CParticipantTypeListBindingSource
        '
        'btnCheckEligibilty
        '
        Me.btnCheckEligibilty.Location = New System.Drawing.Point(491, 299)
        Me.btnCheckEligibilty.Name = "btnCheckEligibilty"
        Me.btnCheckEligibilty.Size = New System.Drawing.Size(96, 23)
        Me.btnCheckEligibilty.TabIndex = 33
        Me.btnCheckEligibilty.Text = "Chec&k Eligibility"
        Me.btnCheckEligibilty.UseVisualStyleBackColor = True
        Me.btnCheckEligibilty.Visible = False
        '
        'btnCheckBack
        '
        Me.btnCheckBack.Location = New System.Drawing.Point(410, 299)
        Me.btnCheckBack.Name = "btnCheckBack"
        Me.btnCheckBack.Size = New System.Drawing.Size(75, 23)
        Me.btnCheckBack.TabIndex = 34
        Me.btnCheckBack.Text = "&Back"
        Me.btnCheckBack.UseVisualStyleBackColor = True
        Me.btnCheckBack.Visible = False
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'ParticipantCategory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(613, 395)
        Me.Controls.Add(Me.btnCheckBack)
        Me.Controls.Add(Me.btnCheckEligibilty)
        Me.Controls.Add(Me.chkMiscarriage)
        Me.Controls.Add(Me.lblMiscarriage)
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.lblNameData)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.lblCategory)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Participant_Category_Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "ParticipantCategory"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.Text = "Participant Category"
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblCategory, 0)
        Me.Controls.SetChildIndex(Me.btnBack, 0)
        Me.Controls.SetChildIndex(Me.btnNext, 0)
        Me.Controls.SetChildIndex(Me.lblName, 0)
        Me.Controls.SetChildIndex(Me.lblNameData, 0)
        Me.Controls.SetChildIndex(Me.cboCategory, 0)
        Me.Controls.SetChildIndex(Me.lblMiscarriage, 0)
        Me.Controls.SetChildIndex(Me.chkMiscarriage, 0)
        Me.Controls.SetChildIndex(Me.btnCheckEligibilty, 0)
        Me.Controls.SetChildIndex(Me.btnCheckBack, 0)
        CType(Me.CParticipantListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsFamilyMember, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CFamilyMemberListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsFamily, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CParticipantTypeListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsParticpantType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkMiscarriage As TALMEBEX.Infrastructure.Control.ToggleCheckBox
    Friend WithEvents lblMiscarriage As System.Windows.Forms.Label
    Friend WithEvents cboCategory As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblNameData As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents bsFamilyMember As System.Windows.Forms.BindingSource
    Friend WithEvents CFamilyMemberListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents bsFamily As System.Windows.Forms.BindingSource
    Friend WithEvents bsParticipant As System.Windows.Forms.BindingSource
    Friend WithEvents CParticipantListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CParticipantTypeListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents bsParticpantType As System.Windows.Forms.BindingSource
    Friend WithEvents btnCheckEligibilty As System.Windows.Forms.Button
    Friend WithEvents btnCheckBack As System.Windows.Forms.Button
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
End Class
