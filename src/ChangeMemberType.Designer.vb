Imports TALMEBEX.Infrastructure.Layout
Imports System.Windows.Forms
Imports TALMEBEX.Infrastructure.Control
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeMemberType
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblCurrentMemberType = New System.Windows.Forms.Label()
        Me.lblCurrentMemberTypeData = New System.Windows.Forms.Label()
        Me.lblChangeMemberType = New System.Windows.Forms.Label()
        Me.grpMemberType = New System.Windows.Forms.GroupBox()
        Me.rdoTypeInactiveProxy = New System.Windows.Forms.RadioButton()
        Me.bsFamilyMember = New System.Windows.Forms.BindingSource(Me.components)
        Me.rdoTypeProxy = New System.Windows.Forms.RadioButton()
        Me.rdoTypeInactiveEndorser = New System.Windows.Forms.RadioButton()
        Me.rdoTypeAdditionalEndorser = New System.Windows.Forms.RadioButton()
        Me.rdoTypeEndorser = New System.Windows.Forms.RadioButton()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.grpMemberType.SuspendLayout()
        CType(Me.bsFamilyMember, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsFamilyMember, "ModifiedUserName", True))
        Me.lblModifiedUser.Location = New System.Drawing.Point(97, 264)
        Me.lblModifiedUser.Size = New System.Drawing.Size(207, 12)
        Me.lblModifiedUser.Visible = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsFamilyMember, "LocalModifiedDate", True))
        Me.lblModifiedDate.Location = New System.Drawing.Point(336, 264)
        Me.lblModifiedDate.Size = New System.Drawing.Size(85, 12)
        Me.lblModifiedDate.Visible = False
        '
        'lblCurrentMemberType
        '
        Me.lblCurrentMemberType.AutoSize = True
        Me.lblCurrentMemberType.Location = New System.Drawing.Point(41, 15)
        Me.lblCurrentMemberType.Name = "lblCurrentMemberType"
        Me.lblCurrentMemberType.Size = New System.Drawing.Size(116, 13)
        Me.lblCurrentMemberType.TabIndex = 6
        Me.lblCurrentMemberType.Text = "Current Member Type:"
        '
        'lblCurrentMemberTypeData
        '
        Me.lblCurrentMemberTypeData.Location = New System.Drawing.Point(164, 15)
        Me.lblCurrentMemberTypeData.Name = "lblCurrentMemberTypeData"
        Me.lblCurrentMemberTypeData.Size = New System.Drawing.Size(192, 13)
        Me.lblCurrentMemberTypeData.TabIndex = 7
        '
        'lblChangeMemberType
        '
        Me.lblChangeMemberType.AutoSize = True
        Me.lblChangeMemberType.Location = New System.Drawing.Point(41, 43)
        Me.lblChangeMemberType.Name = "lblChangeMemberType"
        Me.lblChangeMemberType.Size = New System.Drawing.Size(190, 13)
        Me.lblChangeMemberType.TabIndex = 8
        Me.lblChangeMemberType.Text = "Change Member Type Designation To:"
        '
        'grpMemberType
        '
        Me.grpMemberType.AutoSize = True
        Me.grpMemberType.Controls.Add(Me.rdoTypeInactiveProxy)
        Me.grpMemberType.Controls.Add(Me.rdoTypeProxy)
        Me.grpMemberType.Controls.Add(Me.rdoTypeInactiveEndorser)
        Me.grpMemberType.Controls.Add(Me.rdoTypeAdditionalEndorser)
        Me.grpMemberType.Controls.Add(Me.rdoTypeEndorser)
        Me.grpMemberType.Location = New System.Drawing.Point(120, 64)
        Me.grpMemberType.Name = "grpMemberType"
        Me.grpMemberType.Size = New System.Drawing.Size(174, 152)
        Me.grpMemberType.TabIndex = 9
        Me.grpMemberType.TabStop = False
        '
        'rdoTypeInactiveProxy
        '
        Me.rdoTypeInactiveProxy.AutoSize = True
        Me.rdoTypeInactiveProxy.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Checked", Me.bsFamilyMember, "IsInactiveProxy", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.rdoTypeInactiveProxy.Location = New System.Drawing.Point(7, 116)
        Me.rdoTypeInactiveProxy.Name = "rdoTypeInactiveProxy"
        Me.rdoTypeInactiveProxy.Size = New System.Drawing.Size(95, 17)
        Me.rdoTypeInactiveProxy.TabIndex = 4
        Me.rdoTypeInactiveProxy.TabStop = True
        Me.rdoTypeInactiveProxy.Text = "Inactive Proxy"
        Me.rdoTypeInactiveProxy.UseVisualStyleBackColor = True
        '
        'bsFamilyMember
        '
        Me.bsFamilyMember.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember)
        '
        'rdoTypeProxy
        '
        Me.rdoTypeProxy.AutoSize = True
        Me.rdoTypeProxy.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Checked", Me.bsFamilyMember, "IsProxy", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.rdoTypeProxy.Location = New System.Drawing.Point(7, 92)
        Me.rdoTypeProxy.Name = "rdoTypeProxy"
        Me.rdoTypeProxy.Size = New System.Drawing.Size(53, 17)
        Me.rdoTypeProxy.TabIndex = 3
        Me.rdoTypeProxy.TabStop = True
        Me.rdoTypeProxy.Text = "Proxy"
        Me.rdoTypeProxy.UseVisualStyleBackColor = True
        '
        'rdoTypeInactiveEndorser
        '
        Me.rdoTypeInactiveEndorser.AutoSize = True
        Me.rdoTypeInactiveEndorser.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Checked", Me.bsFamilyMember, "IsInactiveEndorser", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.rdoTypeInactiveEndorser.Location = New System.Drawing.Point(7, 68)
        Me.rdoTypeInactiveEndorser.Name = "rdoTypeInactiveEndorser"
        Me.rdoTypeInactiveEndorser.Size = New System.Drawing.Size(110, 17)
        Me.rdoTypeInactiveEndorser.TabIndex = 2
        Me.rdoTypeInactiveEndorser.TabStop = True
        Me.rdoTypeInactiveEndorser.Text = "Inactive Endorser"
        Me.rdoTypeInactiveEndorser.UseVisualStyleBackColor = True
        '
        'rdoTypeAdditionalEndorser
        '
        Me.rdoTypeAdditionalEndorser.AutoSize = True
        Me.rdoTypeAdditionalEndorser.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Checked", Me.bsFamilyMember, "IsAdditionalEndorser", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.rdoTypeAdditionalEndorser.Location = New System.Drawing.Point(7, 44)
        Me.rdoTypeAdditionalEndorser.Name = "rdoTypeAdditionalEndorser"
        Me.rdoTypeAdditionalEndorser.Size = New System.Drawing.Size(118, 17)
        Me.rdoTypeAdditionalEndorser.TabIndex = 1
        Me.rdoTypeAdditionalEndorser.TabStop = True
        Me.rdoTypeAdditionalEndorser.Text = "Additional Endorser"
        Me.rdoTypeAdditionalEndorser.UseVisualStyleBackColor = True
        '
        'rdoTypeEndorser
        '
        Me.rdoTypeEndorser.AutoSize = True
        Me.rdoTypeEndorser.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Checked", Me.bsFamilyMember, "IsEndorser", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.rdoTypeEndorser.Location = New System.Drawing.Point(7, 20)
        Me.rdoTypeEndorser.Name = "rdoTypeEndorser"
        Me.rdoTypeEndorser.Size = New System.Drawing.Size(68, 17)
        Me.rdoTypeEndorser.TabIndex = 0
        Me.rdoTypeEndorser.TabStop = True
        Me.rdoTypeEndorser.Text = "Endorser"
        Me.rdoTypeEndorser.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(175, 227)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'ChangeMemberType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(426, 300)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpMemberType)
        Me.Controls.Add(Me.lblChangeMemberType)
        Me.Controls.Add(Me.lblCurrentMemberTypeData)
        Me.Controls.Add(Me.lblCurrentMemberType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Family_Intake_Panels/Change_Member_Type_Pop-up_Window.h" & _
        "tm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "ChangeMemberType"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "Change Member Type"
        Me.Controls.SetChildIndex(Me.lblCurrentMemberType, 0)
        Me.Controls.SetChildIndex(Me.lblCurrentMemberTypeData, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblChangeMemberType, 0)
        Me.Controls.SetChildIndex(Me.grpMemberType, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.grpMemberType.ResumeLayout(False)
        Me.grpMemberType.PerformLayout()
        CType(Me.bsFamilyMember, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCurrentMemberType As System.Windows.Forms.Label
    Friend WithEvents lblCurrentMemberTypeData As System.Windows.Forms.Label
    Friend WithEvents lblChangeMemberType As System.Windows.Forms.Label
    Friend WithEvents grpMemberType As System.Windows.Forms.GroupBox
    Friend WithEvents rdoTypeEndorser As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTypeInactiveProxy As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTypeProxy As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTypeInactiveEndorser As System.Windows.Forms.RadioButton
    Friend WithEvents rdoTypeAdditionalEndorser As System.Windows.Forms.RadioButton
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents bsFamilyMember As System.Windows.Forms.BindingSource
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider

End Class
