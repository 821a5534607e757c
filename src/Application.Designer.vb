<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Application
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
    Friend WithEvents BodyPanel As System.Windows.Forms.Panel
    Friend WithEvents lblAppDate As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblNameData As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents rdoVOC As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPreCertify As System.Windows.Forms.RadioButton
    Friend WithEvents grpVOC As System.Windows.Forms.GroupBox
    Friend WithEvents dtmBeneStart As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblLastBeneStartDate As System.Windows.Forms.Label
    Friend WithEvents dtmCertEnd As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblCertEndDate As System.Windows.Forms.Label
    Friend WithEvents dtmCertStart As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblCertStartDate As System.Windows.Forms.Label
    Friend WithEvents dtmBeneEnd As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblLastBeneEndDate As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BodyPanel = New System.Windows.Forms.Panel()
        Me.lblApplicationDate = New System.Windows.Forms.Label()
        Me.bsApplication = New System.Windows.Forms.BindingSource(Me.components)
        Me.grpVOC = New System.Windows.Forms.GroupBox()
        Me.dtmBeneEnd = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.lblLastBeneEndDate = New System.Windows.Forms.Label()
        Me.dtmBeneStart = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.lblLastBeneStartDate = New System.Windows.Forms.Label()
        Me.dtmCertEnd = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.lblCertEndDate = New System.Windows.Forms.Label()
        Me.dtmCertStart = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.lblCertStartDate = New System.Windows.Forms.Label()
        Me.rdoVOC = New System.Windows.Forms.RadioButton()
        Me.rdoPreCertify = New System.Windows.Forms.RadioButton()
        Me.lblNameData = New System.Windows.Forms.Label()
        Me.bsParticipant = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.lblAppDate = New System.Windows.Forms.Label()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.BodyPanel.SuspendLayout()
        CType(Me.bsApplication, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpVOC.SuspendLayout()
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BodyPanel
        '
        Me.BodyPanel.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BodyPanel.Controls.Add(Me.lblApplicationDate)
        Me.BodyPanel.Controls.Add(Me.grpVOC)
        Me.BodyPanel.Controls.Add(Me.rdoVOC)
        Me.BodyPanel.Controls.Add(Me.rdoPreCertify)
        Me.BodyPanel.Controls.Add(Me.lblNameData)
        Me.BodyPanel.Controls.Add(Me.lblName)
        Me.BodyPanel.Controls.Add(Me.btnNext)
        Me.BodyPanel.Controls.Add(Me.btnBack)
        Me.BodyPanel.Controls.Add(Me.lblAppDate)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hpHelp.SetHelpKeyword(Me.BodyPanel, "/Clinic_Services_Panels/Application_Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me.BodyPanel, System.Windows.Forms.HelpNavigator.Topic)
        Me.BodyPanel.Location = New System.Drawing.Point(0, 0)
        Me.BodyPanel.Name = "BodyPanel"
        Me.hpHelp.SetShowHelp(Me.BodyPanel, True)
        Me.BodyPanel.Size = New System.Drawing.Size(613, 373)
        Me.BodyPanel.TabIndex = 0
        '
        'lblApplicationDate
        '
        Me.lblApplicationDate.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsApplication, "ApplicationDt", True, System.Windows.Forms.DataSourceUpdateMode.OnValidation, Nothing, "MM/dd/yyyy"))
        Me.lblApplicationDate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblApplicationDate.Location = New System.Drawing.Point(105, 55)
        Me.lblApplicationDate.Name = "lblApplicationDate"
        Me.lblApplicationDate.Size = New System.Drawing.Size(117, 16)
        Me.lblApplicationDate.TabIndex = 9
        '
        'bsApplication
        '
        Me.bsApplication.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cApplication)
        '
        'grpVOC
        '
        Me.grpVOC.Controls.Add(Me.dtmBeneEnd)
        Me.grpVOC.Controls.Add(Me.lblLastBeneEndDate)
        Me.grpVOC.Controls.Add(Me.dtmBeneStart)
        Me.grpVOC.Controls.Add(Me.lblLastBeneStartDate)
        Me.grpVOC.Controls.Add(Me.dtmCertEnd)
        Me.grpVOC.Controls.Add(Me.lblCertEndDate)
        Me.grpVOC.Controls.Add(Me.dtmCertStart)
        Me.grpVOC.Controls.Add(Me.lblCertStartDate)
        Me.grpVOC.Location = New System.Drawing.Point(268, 144)
        Me.grpVOC.Name = "grpVOC"
        Me.grpVOC.Size = New System.Drawing.Size(295, 123)
        Me.grpVOC.TabIndex = 3
        Me.grpVOC.TabStop = False
        Me.grpVOC.Text = "Out-of-State VOC"
        '
        'dtmBeneEnd
        '
        Me.dtmBeneEnd.BackColor = System.Drawing.Color.White
        Me.dtmBeneEnd.CalendarForeColor = System.Drawing.Color.Black
        Me.dtmBeneEnd.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtmBeneEnd.CanBeNull = True
        Me.dtmBeneEnd.CustomFormat = "MM/dd/yyyy"
        Me.dtmBeneEnd.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("NullableOffset", Me.bsApplication, "VOCBenefitEndDt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.dtmBeneEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.NullableDateTimeOffset
        Me.dtmBeneEnd.ForeColor = System.Drawing.Color.Black
        Me.dtmBeneEnd.IncompleteDate = False
        Me.dtmBeneEnd.Location = New System.Drawing.Point(179, 93)
        Me.dtmBeneEnd.Name = "dtmBeneEnd"
        Me.dtmBeneEnd.ReadOnly = False
        Me.dtmBeneEnd.Size = New System.Drawing.Size(100, 20)
        Me.dtmBeneEnd.SuppressValidation = False
        Me.dtmBeneEnd.TabIndex = 6
        Me.dtmBeneEnd.UseUTC = False
        Me.dtmBeneEnd.UsingShortDate = False
        Me.dtmBeneEnd.Value = New Date(0)
        '
        'lblLastBeneEndDate
        '
        Me.lblLastBeneEndDate.Location = New System.Drawing.Point(13, 93)
        Me.lblLastBeneEndDate.Name = "lblLastBeneEndDate"
        Me.lblLastBeneEndDate.Size = New System.Drawing.Size(140, 13)
        Me.lblLastBeneEndDate.TabIndex = 6
        Me.lblLastBeneEndDate.Text = "Last Benefits End Date"
        Me.lblLastBeneEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtmBeneStart
        '
        Me.dtmBeneStart.BackColor = System.Drawing.Color.White
        Me.dtmBeneStart.CalendarForeColor = System.Drawing.Color.Black
        Me.dtmBeneStart.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtmBeneStart.CanBeNull = True
        Me.dtmBeneStart.CustomFormat = "MM/dd/yyyy"
        Me.dtmBeneStart.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("NullableOffset", Me.bsApplication, "VOCBenefitStartDt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.dtmBeneStart.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.NullableDateTimeOffset
        Me.dtmBeneStart.ForeColor = System.Drawing.Color.Black
        Me.dtmBeneStart.IncompleteDate = False
        Me.dtmBeneStart.Location = New System.Drawing.Point(179, 68)
        Me.dtmBeneStart.Name = "dtmBeneStart"
        Me.dtmBeneStart.ReadOnly = False
        Me.dtmBeneStart.Size = New System.Drawing.Size(100, 20)
        Me.dtmBeneStart.SuppressValidation = False
        Me.dtmBeneStart.TabIndex = 5
        Me.dtmBeneStart.UseUTC = False
        Me.dtmBeneStart.UsingShortDate = False
        Me.dtmBeneStart.Value = New Date(0)
        '
        'lblLastBeneStartDate
        '
        Me.lblLastBeneStartDate.Location = New System.Drawing.Point(6, 68)
        Me.lblLastBeneStartDate.Name = "lblLastBeneStartDate"
        Me.lblLastBeneStartDate.Size = New System.Drawing.Size(147, 13)
        Me.lblLastBeneStartDate.TabIndex = 4
        Me.lblLastBeneStartDate.Text = "Last Benefits Start Date"
        Me.lblLastBeneStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtmCertEnd
        '
        Me.dtmCertEnd.BackColor = System.Drawing.Color.White
        Me.dtmCertEnd.CalendarForeColor = System.Drawing.Color.Black
        Me.dtmCertEnd.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtmCertEnd.CanBeNull = True
        Me.dtmCertEnd.CustomFormat = "MM/dd/yyyy"
        Me.dtmCertEnd.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("NullableOffset", Me.bsApplication, "VOCLastCertEndDt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.dtmCertEnd.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.NullableDateTimeOffset
        Me.dtmCertEnd.ForeColor = System.Drawing.Color.Black
        Me.dtmCertEnd.IncompleteDate = False
        Me.dtmCertEnd.Location = New System.Drawing.Point(180, 44)
        Me.dtmCertEnd.Name = "dtmCertEnd"
        Me.dtmCertEnd.ReadOnly = False
        Me.dtmCertEnd.Size = New System.Drawing.Size(100, 20)
        Me.dtmCertEnd.SuppressValidation = False
        Me.dtmCertEnd.TabIndex = 4
        Me.dtmCertEnd.UseUTC = False
        Me.dtmCertEnd.UsingShortDate = False
        Me.dtmCertEnd.Value = New Date(0)
        '
        'lblCertEndDate
        '
        Me.lblCertEndDate.Location = New System.Drawing.Point(13, 44)
        Me.lblCertEndDate.Name = "lblCertEndDate"
        Me.lblCertEndDate.Size = New System.Drawing.Size(140, 13)
        Me.lblCertEndDate.TabIndex = 2
        Me.lblCertEndDate.Text = "Certification End Date"
        Me.lblCertEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtmCertStart
        '
        Me.dtmCertStart.BackColor = System.Drawing.Color.White
        Me.dtmCertStart.CalendarForeColor = System.Drawing.Color.Black
        Me.dtmCertStart.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtmCertStart.CanBeNull = True
        Me.dtmCertStart.CustomFormat = "MM/dd/yyyy"
        Me.dtmCertStart.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("NullableOffset", Me.bsApplication, "VOCLastCertBegDt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.dtmCertStart.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.NullableDateTimeOffset
        Me.dtmCertStart.ForeColor = System.Drawing.Color.Black
        Me.dtmCertStart.IncompleteDate = False
        Me.dtmCertStart.Location = New System.Drawing.Point(180, 19)
        Me.dtmCertStart.Name = "dtmCertStart"
        Me.dtmCertStart.ReadOnly = False
        Me.dtmCertStart.Size = New System.Drawing.Size(100, 20)
        Me.dtmCertStart.SuppressValidation = False
        Me.dtmCertStart.TabIndex = 3
        Me.dtmCertStart.UseUTC = False
        Me.dtmCertStart.UsingShortDate = False
        Me.dtmCertStart.Value = New Date(0)
        '
        'lblCertStartDate
        '
        Me.lblCertStartDate.Location = New System.Drawing.Point(10, 19)
        Me.lblCertStartDate.Name = "lblCertStartDate"
        Me.lblCertStartDate.Size = New System.Drawing.Size(143, 20)
        Me.lblCertStartDate.TabIndex = 0
        Me.lblCertStartDate.Text = "Certification Start Date"
        Me.lblCertStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rdoVOC
        '
        Me.rdoVOC.AutoCheck = False
        Me.rdoVOC.AutoSize = True
        Me.rdoVOC.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Checked", Me.bsApplication, "IsVOC", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.rdoVOC.Location = New System.Drawing.Point(141, 132)
        Me.rdoVOC.Name = "rdoVOC"
        Me.rdoVOC.Size = New System.Drawing.Size(111, 17)
        Me.rdoVOC.TabIndex = 2
        Me.rdoVOC.TabStop = True
        Me.rdoVOC.Text = "Out-of-State VOC"
        Me.rdoVOC.UseVisualStyleBackColor = True
        '
        'rdoPreCertify
        '
        Me.rdoPreCertify.AutoSize = True
        Me.rdoPreCertify.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Checked", Me.bsApplication, "IsPreCertify", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.rdoPreCertify.Location = New System.Drawing.Point(141, 109)
        Me.rdoPreCertify.Name = "rdoPreCertify"
        Me.rdoPreCertify.Size = New System.Drawing.Size(78, 17)
        Me.rdoPreCertify.TabIndex = 1
        Me.rdoPreCertify.Text = "Pre-Certify"
        Me.rdoPreCertify.UseVisualStyleBackColor = True
        '
        'lblNameData
        '
        Me.lblNameData.AutoEllipsis = True
        Me.lblNameData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsParticipant, "FullNameFirstNameFirst", True))
        Me.lblNameData.Location = New System.Drawing.Point(105, 22)
        Me.lblNameData.Name = "lblNameData"
        Me.lblNameData.Size = New System.Drawing.Size(496, 13)
        Me.lblNameData.TabIndex = 1
        '
        'bsParticipant
        '
        Me.bsParticipant.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant)
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Location = New System.Drawing.Point(70, 22)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(479, 285)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 8
        Me.btnNext.Text = "Ne&xt"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(398, 285)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(75, 23)
        Me.btnBack.TabIndex = 7
        Me.btnBack.Text = "&Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'lblAppDate
        '
        Me.lblAppDate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblAppDate.ForeColor = System.Drawing.Color.Black
        Me.lblAppDate.Location = New System.Drawing.Point(12, 51)
        Me.lblAppDate.Name = "lblAppDate"
        Me.lblAppDate.Size = New System.Drawing.Size(96, 20)
        Me.lblAppDate.TabIndex = 2
        Me.lblAppDate.Text = "Application Date:"
        Me.lblAppDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'Application
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(613, 395)
        Me.Controls.Add(Me.BodyPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Application"
        Me.Text = "Application"
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.BodyPanel, 0)
        Me.BodyPanel.ResumeLayout(False)
        Me.BodyPanel.PerformLayout()
        CType(Me.bsApplication, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpVOC.ResumeLayout(False)
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bsParticipant As System.Windows.Forms.BindingSource
    Friend WithEvents bsApplication As System.Windows.Forms.BindingSource
    Friend WithEvents lblApplicationDate As System.Windows.Forms.Label
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
End Class
