<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.Microsoft.Practices.CompositeUI.SmartParts.SmartPartAttribute()> _
Partial Class Enrollment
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
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNotFoster = New System.Windows.Forms.Button()
        Me.btnMakeFoster = New System.Windows.Forms.Button()
        Me.lblMother = New System.Windows.Forms.Label()
        Me.grpFosterCare = New System.Windows.Forms.GroupBox()
        Me.dtmChangedFoster = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.bsParticipant = New System.Windows.Forms.BindingSource(Me.components)
        Me.dtmEnteredFoster = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.lblEnterFosterCareDate = New System.Windows.Forms.Label()
        Me.lblChangedFosterFamily = New System.Windows.Forms.Label()
        Me.grpRace = New System.Windows.Forms.GroupBox()
        Me.chkMENA = New System.Windows.Forms.CheckBox()
        Me.chkHawaiian = New System.Windows.Forms.CheckBox()
        Me.chkIndian = New System.Windows.Forms.CheckBox()
        Me.chkBlack = New System.Windows.Forms.CheckBox()
        Me.chkAsian = New System.Windows.Forms.CheckBox()
        Me.chkWhite = New System.Windows.Forms.CheckBox()
        Me.lblSex = New System.Windows.Forms.Label()
        Me.lblDateofBirth = New System.Windows.Forms.Label()
        Me.lblHispanic = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtNameData = New System.Windows.Forms.Label()
        Me.grpLinks = New System.Windows.Forms.GroupBox()
        Me.lnkStatus = New System.Windows.Forms.LinkLabel()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.lblExpectedDOB = New System.Windows.Forms.Label()
        Me.lblDateOfBirthValue = New System.Windows.Forms.Label()
        Me.txtSexOther = New System.Windows.Forms.TextBox()
        Me.lblOrientation = New System.Windows.Forms.Label()
        Me.txtOrientOther = New System.Windows.Forms.TextBox()
        Me.cboOrientation = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.dtexpectedDOB = New TALMEBEX.Infrastructure.Control.WICDateTimePicker()
        Me.cboMother = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.cboSex = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.cboHispanic = New TALMEBEX.Infrastructure.Control.WICComboBox()
        Me.grpFosterCare.SuspendLayout()
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRace.SuspendLayout()
        Me.grpLinks.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsParticipant, "ModifiedUserName", True))
        Me.lblModifiedUser.Location = New System.Drawing.Point(12, 351)
        Me.lblModifiedUser.Size = New System.Drawing.Size(468, 14)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsParticipant, "LocalModifiedDate", True))
        Me.lblModifiedDate.Location = New System.Drawing.Point(503, 352)
        Me.lblModifiedDate.UseMnemonic = False
        '
        'btnFinish
        '
        Me.btnFinish.Location = New System.Drawing.Point(512, 325)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(75, 23)
        Me.btnFinish.TabIndex = 17
        Me.btnFinish.Text = "F&inish"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(422, 325)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(75, 23)
        Me.btnBack.TabIndex = 16
        Me.btnBack.Text = "&Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnNotFoster
        '
        Me.btnNotFoster.Enabled = False
        Me.btnNotFoster.Location = New System.Drawing.Point(208, 282)
        Me.btnNotFoster.Name = "btnNotFoster"
        Me.btnNotFoster.Size = New System.Drawing.Size(85, 40)
        Me.btnNotFoster.TabIndex = 12
        Me.btnNotFoster.Text = "No &Longer Foster Child"
        Me.btnNotFoster.UseVisualStyleBackColor = True
        '
        'btnMakeFoster
        '
        Me.btnMakeFoster.Location = New System.Drawing.Point(186, 253)
        Me.btnMakeFoster.Name = "btnMakeFoster"
        Me.btnMakeFoster.Size = New System.Drawing.Size(107, 23)
        Me.btnMakeFoster.TabIndex = 11
        Me.btnMakeFoster.Text = "&Make Foster Child"
        Me.btnMakeFoster.UseVisualStyleBackColor = True
        '
        'lblMother
        '
        Me.lblMother.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblMother.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMother.Location = New System.Drawing.Point(5, 156)
        Me.lblMother.Name = "lblMother"
        Me.lblMother.Size = New System.Drawing.Size(98, 20)
        Me.lblMother.TabIndex = 9
        Me.lblMother.Text = "Mother"
        Me.lblMother.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMother.UseMnemonic = False
        '
        'grpFosterCare
        '
        Me.grpFosterCare.Controls.Add(Me.dtmChangedFoster)
        Me.grpFosterCare.Controls.Add(Me.dtmEnteredFoster)
        Me.grpFosterCare.Controls.Add(Me.lblEnterFosterCareDate)
        Me.grpFosterCare.Controls.Add(Me.lblChangedFosterFamily)
        Me.grpFosterCare.Enabled = False
        Me.grpFosterCare.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.grpFosterCare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpFosterCare.Location = New System.Drawing.Point(302, 246)
        Me.grpFosterCare.Name = "grpFosterCare"
        Me.grpFosterCare.Size = New System.Drawing.Size(312, 76)
        Me.grpFosterCare.TabIndex = 15
        Me.grpFosterCare.TabStop = False
        Me.grpFosterCare.Text = "Foster Care"
        '
        'dtmChangedFoster
        '
        Me.dtmChangedFoster.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Offset
        Me.dtmChangedFoster.CalendarForeColor = System.Drawing.Color.Black
        Me.dtmChangedFoster.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtmChangedFoster.CanBeNull = True
        Me.dtmChangedFoster.CustomFormat = "MM/dd/yyyy"
        Me.dtmChangedFoster.DataBindings.Add(New System.Windows.Forms.Binding("NullableOffset", Me.bsParticipant, "FosterChildChangeDt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.dtmChangedFoster.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmChangedFoster.DateOnly = New Date(CType(0, Long))
        Me.dtmChangedFoster.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateOlny
        Me.dtmChangedFoster.IncompleteDate = False
        Me.dtmChangedFoster.Location = New System.Drawing.Point(195, 49)
        Me.dtmChangedFoster.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmChangedFoster.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmChangedFoster.Name = "dtmChangedFoster"
        Me.dtmChangedFoster.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmChangedFoster.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmChangedFoster.ReadOnly = False
        Me.dtmChangedFoster.Size = New System.Drawing.Size(95, 20)
        Me.dtmChangedFoster.SuppressValidation = False
        Me.dtmChangedFoster.TabIndex = 14
        Me.dtmChangedFoster.UseTime = False
        Me.dtmChangedFoster.UseUTC = False
        Me.dtmChangedFoster.UsingShortDate = False
        Me.dtmChangedFoster.Value = New Date(CType(0, Long))
        '
        'bsParticipant
        '
        Me.bsParticipant.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant)
        '
        'dtmEnteredFoster
        '
        Me.dtmEnteredFoster.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Offset
        Me.dtmEnteredFoster.CalendarForeColor = System.Drawing.Color.Black
        Me.dtmEnteredFoster.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtmEnteredFoster.CanBeNull = True
        Me.dtmEnteredFoster.CustomFormat = "MM/dd/yyyy"
        Me.dtmEnteredFoster.DataBindings.Add(New System.Windows.Forms.Binding("NullableOffset", Me.bsParticipant, "FosterChildDt", True, System.Windows.Forms.DataSourceUpdateMode.Never))
        Me.dtmEnteredFoster.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmEnteredFoster.DateOnly = New Date(CType(0, Long))
        Me.dtmEnteredFoster.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateOlny
        Me.dtmEnteredFoster.IncompleteDate = False
        Me.dtmEnteredFoster.Location = New System.Drawing.Point(195, 21)
        Me.dtmEnteredFoster.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtmEnteredFoster.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtmEnteredFoster.Name = "dtmEnteredFoster"
        Me.dtmEnteredFoster.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtmEnteredFoster.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtmEnteredFoster.ReadOnly = False
        Me.dtmEnteredFoster.Size = New System.Drawing.Size(95, 20)
        Me.dtmEnteredFoster.SuppressValidation = False
        Me.dtmEnteredFoster.TabIndex = 13
        Me.dtmEnteredFoster.UseTime = False
        Me.dtmEnteredFoster.UseUTC = False
        Me.dtmEnteredFoster.UsingShortDate = False
        Me.dtmEnteredFoster.Value = New Date(CType(0, Long))
        '
        'lblEnterFosterCareDate
        '
        Me.lblEnterFosterCareDate.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblEnterFosterCareDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnterFosterCareDate.Location = New System.Drawing.Point(34, 21)
        Me.lblEnterFosterCareDate.Name = "lblEnterFosterCareDate"
        Me.lblEnterFosterCareDate.Size = New System.Drawing.Size(152, 13)
        Me.lblEnterFosterCareDate.TabIndex = 0
        Me.lblEnterFosterCareDate.Text = "Entered Foster Care Date"
        Me.lblEnterFosterCareDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEnterFosterCareDate.UseMnemonic = False
        '
        'lblChangedFosterFamily
        '
        Me.lblChangedFosterFamily.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblChangedFosterFamily.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblChangedFosterFamily.Location = New System.Drawing.Point(22, 49)
        Me.lblChangedFosterFamily.Name = "lblChangedFosterFamily"
        Me.lblChangedFosterFamily.Size = New System.Drawing.Size(165, 13)
        Me.lblChangedFosterFamily.TabIndex = 2
        Me.lblChangedFosterFamily.Text = "Changed Foster Families Date"
        Me.lblChangedFosterFamily.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblChangedFosterFamily.UseMnemonic = False
        '
        'grpRace
        '
        Me.grpRace.Controls.Add(Me.chkMENA)
        Me.grpRace.Controls.Add(Me.chkHawaiian)
        Me.grpRace.Controls.Add(Me.chkIndian)
        Me.grpRace.Controls.Add(Me.chkBlack)
        Me.grpRace.Controls.Add(Me.chkAsian)
        Me.grpRace.Controls.Add(Me.chkWhite)
        Me.grpRace.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.grpRace.ForeColor = System.Drawing.Color.Black
        Me.grpRace.Location = New System.Drawing.Point(300, 125)
        Me.grpRace.Name = "grpRace"
        Me.grpRace.Size = New System.Drawing.Size(310, 113)
        Me.grpRace.TabIndex = 9
        Me.grpRace.TabStop = False
        Me.grpRace.Text = "Race"
        '
        'chkMENA
        '
        Me.chkMENA.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkMENA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMENA.Location = New System.Drawing.Point(27, 28)
        Me.chkMENA.Name = "chkMENA"
        Me.chkMENA.Size = New System.Drawing.Size(187, 18)
        Me.chkMENA.TabIndex = 25
        Me.chkMENA.Text = "Middle Eastern or North African"
        '
        'chkHawaiian
        '
        Me.chkHawaiian.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkHawaiian.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkHawaiian.Location = New System.Drawing.Point(8, 93)
        Me.chkHawaiian.Name = "chkHawaiian"
        Me.chkHawaiian.Size = New System.Drawing.Size(230, 18)
        Me.chkHawaiian.TabIndex = 10
        Me.chkHawaiian.Text = "Native Hawaiian or Other Pacific Islander"
        '
        'chkIndian
        '
        Me.chkIndian.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkIndian.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndian.Location = New System.Drawing.Point(8, 77)
        Me.chkIndian.Name = "chkIndian"
        Me.chkIndian.Size = New System.Drawing.Size(206, 18)
        Me.chkIndian.TabIndex = 9
        Me.chkIndian.Text = "American Indian or Alaskan Native"
        '
        'chkBlack
        '
        Me.chkBlack.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkBlack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBlack.Location = New System.Drawing.Point(8, 45)
        Me.chkBlack.Name = "chkBlack"
        Me.chkBlack.Size = New System.Drawing.Size(64, 18)
        Me.chkBlack.TabIndex = 7
        Me.chkBlack.Text = "Black"
        '
        'chkAsian
        '
        Me.chkAsian.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkAsian.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAsian.Location = New System.Drawing.Point(8, 61)
        Me.chkAsian.Name = "chkAsian"
        Me.chkAsian.Size = New System.Drawing.Size(64, 18)
        Me.chkAsian.TabIndex = 8
        Me.chkAsian.Text = "Asian"
        '
        'chkWhite
        '
        Me.chkWhite.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkWhite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWhite.Location = New System.Drawing.Point(8, 13)
        Me.chkWhite.Name = "chkWhite"
        Me.chkWhite.Size = New System.Drawing.Size(64, 18)
        Me.chkWhite.TabIndex = 6
        Me.chkWhite.Text = "White"
        '
        'lblSex
        '
        Me.lblSex.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSex.ForeColor = System.Drawing.Color.Black
        Me.lblSex.Location = New System.Drawing.Point(2, 82)
        Me.lblSex.Name = "lblSex"
        Me.lblSex.Size = New System.Drawing.Size(101, 20)
        Me.lblSex.TabIndex = 2
        Me.lblSex.Text = "Sex"
        Me.lblSex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSex.UseMnemonic = False
        '
        'lblDateofBirth
        '
        Me.lblDateofBirth.BackColor = System.Drawing.Color.Transparent
        Me.lblDateofBirth.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateofBirth.ForeColor = System.Drawing.Color.Black
        Me.lblDateofBirth.Location = New System.Drawing.Point(6, 31)
        Me.lblDateofBirth.Name = "lblDateofBirth"
        Me.lblDateofBirth.Size = New System.Drawing.Size(98, 20)
        Me.lblDateofBirth.TabIndex = 4
        Me.lblDateofBirth.Text = "Date of Birth:"
        Me.lblDateofBirth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDateofBirth.UseMnemonic = False
        '
        'lblHispanic
        '
        Me.lblHispanic.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblHispanic.ForeColor = System.Drawing.Color.Black
        Me.lblHispanic.Location = New System.Drawing.Point(5, 132)
        Me.lblHispanic.Name = "lblHispanic"
        Me.lblHispanic.Size = New System.Drawing.Size(98, 20)
        Me.lblHispanic.TabIndex = 7
        Me.lblHispanic.Text = "Hispanic/Latino"
        Me.lblHispanic.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHispanic.UseMnemonic = False
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Location = New System.Drawing.Point(5, 9)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(98, 20)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblName.UseMnemonic = False
        '
        'txtNameData
        '
        Me.txtNameData.AutoEllipsis = True
        Me.txtNameData.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtNameData.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsParticipant, "FullNameFirstNameFirst", True))
        Me.txtNameData.Location = New System.Drawing.Point(107, 13)
        Me.txtNameData.Name = "txtNameData"
        Me.txtNameData.Size = New System.Drawing.Size(473, 13)
        Me.txtNameData.TabIndex = 0
        Me.txtNameData.UseMnemonic = False
        '
        'grpLinks
        '
        Me.grpLinks.Controls.Add(Me.lnkStatus)
        Me.grpLinks.Location = New System.Drawing.Point(26, 238)
        Me.grpLinks.Name = "grpLinks"
        Me.grpLinks.Size = New System.Drawing.Size(115, 72)
        Me.grpLinks.TabIndex = 20
        Me.grpLinks.TabStop = False
        Me.grpLinks.Text = "Link"
        Me.grpLinks.Visible = False
        '
        'lnkStatus
        '
        Me.lnkStatus.AutoSize = True
        Me.lnkStatus.Location = New System.Drawing.Point(9, 27)
        Me.lnkStatus.Name = "lnkStatus"
        Me.lnkStatus.Size = New System.Drawing.Size(99, 13)
        Me.lnkStatus.TabIndex = 15
        Me.lnkStatus.TabStop = True
        Me.lnkStatus.Text = "WIC Status History"
        Me.lnkStatus.UseMnemonic = False
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'lblExpectedDOB
        '
        Me.lblExpectedDOB.BackColor = System.Drawing.Color.Transparent
        Me.lblExpectedDOB.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpectedDOB.ForeColor = System.Drawing.Color.Black
        Me.lblExpectedDOB.Location = New System.Drawing.Point(6, 57)
        Me.lblExpectedDOB.Name = "lblExpectedDOB"
        Me.lblExpectedDOB.Size = New System.Drawing.Size(98, 20)
        Me.lblExpectedDOB.TabIndex = 22
        Me.lblExpectedDOB.Text = "Expected DOB"
        Me.lblExpectedDOB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblExpectedDOB.UseMnemonic = False
        '
        'lblDateOfBirthValue
        '
        Me.lblDateOfBirthValue.BackColor = System.Drawing.Color.Transparent
        Me.lblDateOfBirthValue.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsParticipant, "FormattedBirthDt", True))
        Me.lblDateOfBirthValue.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateOfBirthValue.ForeColor = System.Drawing.Color.Black
        Me.lblDateOfBirthValue.Location = New System.Drawing.Point(108, 35)
        Me.lblDateOfBirthValue.Name = "lblDateOfBirthValue"
        Me.lblDateOfBirthValue.Size = New System.Drawing.Size(98, 13)
        Me.lblDateOfBirthValue.TabIndex = 1
        Me.lblDateOfBirthValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDateOfBirthValue.UseMnemonic = False
        '
        'txtSexOther
        '
        Me.txtSexOther.Location = New System.Drawing.Point(300, 82)
        Me.txtSexOther.MaxLength = 100
        Me.txtSexOther.Name = "txtSexOther"
        Me.txtSexOther.Size = New System.Drawing.Size(310, 20)
        Me.txtSexOther.TabIndex = 4
        Me.txtSexOther.Visible = False
        '
        'lblOrientation
        '
        Me.lblOrientation.Location = New System.Drawing.Point(26, 107)
        Me.lblOrientation.Name = "lblOrientation"
        Me.lblOrientation.Size = New System.Drawing.Size(77, 20)
        Me.lblOrientation.TabIndex = 24
        Me.lblOrientation.Text = "Orientation"
        Me.lblOrientation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOrientation.UseMnemonic = False
        Me.lblOrientation.Visible = False
        '
        'txtOrientOther
        '
        Me.txtOrientOther.Location = New System.Drawing.Point(300, 107)
        Me.txtOrientOther.MaxLength = 100
        Me.txtOrientOther.Name = "txtOrientOther"
        Me.txtOrientOther.Size = New System.Drawing.Size(310, 20)
        Me.txtOrientOther.TabIndex = 6
        Me.txtOrientOther.Visible = False
        '
        'cboOrientation
        '
        Me.cboOrientation.AllowNull = False
        Me.cboOrientation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrientation.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboOrientation.Location = New System.Drawing.Point(107, 107)
        Me.cboOrientation.MyActiveList = Nothing
        Me.cboOrientation.MyList = Nothing
        Me.cboOrientation.Name = "cboOrientation"
        Me.cboOrientation.ReadOnly = False
        Me.cboOrientation.Size = New System.Drawing.Size(186, 21)
        Me.cboOrientation.TabIndex = 5
        Me.cboOrientation.Type = TALMEBEX.Infrastructure.Control.AcceptedType.ALL
        Me.cboOrientation.Visible = False
        '
        'dtexpectedDOB
        '
        Me.dtexpectedDOB.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.DateOnly
        Me.dtexpectedDOB.CalendarForeColor = System.Drawing.Color.Black
        Me.dtexpectedDOB.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtexpectedDOB.CanBeNull = True
        Me.dtexpectedDOB.CustomFormat = "MM/dd/yyyy"
        Me.dtexpectedDOB.DataBindings.Add(New System.Windows.Forms.Binding("NullableDateOnly", Me.bsParticipant, "ExpectedBirthDtDate", True))
        Me.dtexpectedDOB.DateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtexpectedDOB.DateOnly = New Date(CType(0, Long))
        Me.dtexpectedDOB.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DateOlny
        Me.dtexpectedDOB.IncompleteDate = False
        Me.dtexpectedDOB.Location = New System.Drawing.Point(107, 58)
        Me.dtexpectedDOB.MaxDate = New Date(2079, 6, 6, 23, 59, 59, 0)
        Me.dtexpectedDOB.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtexpectedDOB.Name = "dtexpectedDOB"
        Me.dtexpectedDOB.NullableDateAsSaved = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("00:00:00"))
        Me.dtexpectedDOB.Offset = New System.DateTimeOffset(1, 1, 1, 0, 0, 0, 0, System.TimeSpan.Parse("-05:00:00"))
        Me.dtexpectedDOB.ReadOnly = False
        Me.dtexpectedDOB.Size = New System.Drawing.Size(95, 20)
        Me.dtexpectedDOB.SuppressValidation = False
        Me.dtexpectedDOB.TabIndex = 2
        Me.dtexpectedDOB.UseTime = False
        Me.dtexpectedDOB.UseUTC = False
        Me.dtexpectedDOB.UsingShortDate = False
        Me.dtexpectedDOB.Value = New Date(CType(0, Long))
        '
        'cboMother
        '
        Me.cboMother.AllowNull = False
        Me.cboMother.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsParticipant, "MomPart_ID", True))
        Me.cboMother.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMother.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboMother.Location = New System.Drawing.Point(107, 156)
        Me.cboMother.MyActiveList = Nothing
        Me.cboMother.MyList = Nothing
        Me.cboMother.Name = "cboMother"
        Me.cboMother.ReadOnly = False
        Me.cboMother.Size = New System.Drawing.Size(186, 21)
        Me.cboMother.TabIndex = 10
        Me.cboMother.Type = TALMEBEX.Infrastructure.Control.AcceptedType.ALL
        '
        'cboSex
        '
        Me.cboSex.AllowNull = False
        Me.cboSex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSex.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboSex.Location = New System.Drawing.Point(107, 82)
        Me.cboSex.MyActiveList = Nothing
        Me.cboSex.MyList = Nothing
        Me.cboSex.Name = "cboSex"
        Me.cboSex.ReadOnly = False
        Me.cboSex.Size = New System.Drawing.Size(96, 21)
        Me.cboSex.TabIndex = 3
        Me.cboSex.Type = TALMEBEX.Infrastructure.Control.AcceptedType.ALL
        '
        'cboHispanic
        '
        Me.cboHispanic.AllowNull = False
        Me.cboHispanic.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsParticipant, "IsHispanic", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cboHispanic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHispanic.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboHispanic.Location = New System.Drawing.Point(107, 132)
        Me.cboHispanic.MyActiveList = Nothing
        Me.cboHispanic.MyList = Nothing
        Me.cboHispanic.Name = "cboHispanic"
        Me.cboHispanic.ReadOnly = False
        Me.cboHispanic.Size = New System.Drawing.Size(64, 21)
        Me.cboHispanic.TabIndex = 7
        Me.cboHispanic.Type = TALMEBEX.Infrastructure.Control.AcceptedType.ALL
        '
        'Enrollment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(613, 395)
        Me.Controls.Add(Me.txtOrientOther)
        Me.Controls.Add(Me.cboOrientation)
        Me.Controls.Add(Me.lblOrientation)
        Me.Controls.Add(Me.txtSexOther)
        Me.Controls.Add(Me.lblDateOfBirthValue)
        Me.Controls.Add(Me.dtexpectedDOB)
        Me.Controls.Add(Me.lblExpectedDOB)
        Me.Controls.Add(Me.grpLinks)
        Me.Controls.Add(Me.txtNameData)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNotFoster)
        Me.Controls.Add(Me.btnMakeFoster)
        Me.Controls.Add(Me.lblMother)
        Me.Controls.Add(Me.cboMother)
        Me.Controls.Add(Me.grpFosterCare)
        Me.Controls.Add(Me.lblSex)
        Me.Controls.Add(Me.cboSex)
        Me.Controls.Add(Me.lblDateofBirth)
        Me.Controls.Add(Me.cboHispanic)
        Me.Controls.Add(Me.lblHispanic)
        Me.Controls.Add(Me.grpRace)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Enrollment_Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "Enrollment"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.ShowIcon = False
        Me.Text = "Enrollment"
        Me.Controls.SetChildIndex(Me.grpRace, 0)
        Me.Controls.SetChildIndex(Me.lblHispanic, 0)
        Me.Controls.SetChildIndex(Me.cboHispanic, 0)
        Me.Controls.SetChildIndex(Me.lblDateofBirth, 0)
        Me.Controls.SetChildIndex(Me.cboSex, 0)
        Me.Controls.SetChildIndex(Me.lblSex, 0)
        Me.Controls.SetChildIndex(Me.grpFosterCare, 0)
        Me.Controls.SetChildIndex(Me.cboMother, 0)
        Me.Controls.SetChildIndex(Me.lblMother, 0)
        Me.Controls.SetChildIndex(Me.btnMakeFoster, 0)
        Me.Controls.SetChildIndex(Me.btnNotFoster, 0)
        Me.Controls.SetChildIndex(Me.btnBack, 0)
        Me.Controls.SetChildIndex(Me.btnFinish, 0)
        Me.Controls.SetChildIndex(Me.lblName, 0)
        Me.Controls.SetChildIndex(Me.txtNameData, 0)
        Me.Controls.SetChildIndex(Me.grpLinks, 0)
        Me.Controls.SetChildIndex(Me.lblExpectedDOB, 0)
        Me.Controls.SetChildIndex(Me.dtexpectedDOB, 0)
        Me.Controls.SetChildIndex(Me.lblDateOfBirthValue, 0)
        Me.Controls.SetChildIndex(Me.txtSexOther, 0)
        Me.Controls.SetChildIndex(Me.lblOrientation, 0)
        Me.Controls.SetChildIndex(Me.cboOrientation, 0)
        Me.Controls.SetChildIndex(Me.txtOrientOther, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.grpFosterCare.ResumeLayout(False)
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRace.ResumeLayout(False)
        Me.grpLinks.ResumeLayout(False)
        Me.grpLinks.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNotFoster As System.Windows.Forms.Button
    Friend WithEvents btnMakeFoster As System.Windows.Forms.Button
    Friend WithEvents lblMother As System.Windows.Forms.Label
    Friend WithEvents cboMother As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents grpFosterCare As System.Windows.Forms.GroupBox
    Friend WithEvents dtmChangedFoster As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents dtmEnteredFoster As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblEnterFosterCareDate As System.Windows.Forms.Label
    Friend WithEvents lblChangedFosterFamily As System.Windows.Forms.Label
    Friend WithEvents grpRace As System.Windows.Forms.GroupBox
    Friend WithEvents chkHawaiian As System.Windows.Forms.CheckBox
    Friend WithEvents chkIndian As System.Windows.Forms.CheckBox
    Friend WithEvents chkBlack As System.Windows.Forms.CheckBox
    Friend WithEvents chkAsian As System.Windows.Forms.CheckBox
    Friend WithEvents chkWhite As System.Windows.Forms.CheckBox
    Friend WithEvents lblSex As System.Windows.Forms.Label
    Friend WithEvents cboSex As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblDateofBirth As System.Windows.Forms.Label
    Friend WithEvents cboHispanic As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblHispanic As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtNameData As System.Windows.Forms.Label
    Friend WithEvents bsParticipant As System.Windows.Forms.BindingSource
    Friend WithEvents grpLinks As System.Windows.Forms.GroupBox
    Friend WithEvents lnkStatus As System.Windows.Forms.LinkLabel
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents dtexpectedDOB As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblExpectedDOB As System.Windows.Forms.Label
    Friend WithEvents lblDateOfBirthValue As System.Windows.Forms.Label
    Friend WithEvents txtSexOther As System.Windows.Forms.TextBox
    Friend WithEvents lblOrientation As System.Windows.Forms.Label
    Friend WithEvents cboOrientation As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents txtOrientOther As System.Windows.Forms.TextBox
    Friend WithEvents chkMENA As System.Windows.Forms.CheckBox
End Class
