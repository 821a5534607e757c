<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DualParticipantSearch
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
    Private components As System.ComponentModel.IContainer
    Friend WithEvents BodyPanel As System.Windows.Forms.Panel
    Friend WithEvents txtLastName As System.Windows.Forms.Label
    Friend WithEvents lblMiddleName As System.Windows.Forms.Label
    Friend WithEvents lblLastName As System.Windows.Forms.Label
    Friend WithEvents lblFirstName As System.Windows.Forms.Label
    Friend WithEvents txtMiddleName As System.Windows.Forms.Label
    Friend WithEvents txtFirstName As System.Windows.Forms.Label
    Friend WithEvents lblDateofBirth As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkDOB As System.Windows.Forms.CheckBox
    Friend WithEvents chkLastName As System.Windows.Forms.CheckBox
    Friend WithEvents chkFirstName As System.Windows.Forms.CheckBox
    Friend WithEvents grpSearch As System.Windows.Forms.GroupBox
    Friend WithEvents grdSearchResults As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents DataGridLinkLabelColumnFamilyID As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents DataGridTextBoxColumnAgencyClinic As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridLinkLabelColumnFFPersonId As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents DataGridTextBoxColumnFullName As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumnDateOfBirth As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumnSSN As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents NullableDataGridComboBoxColumnStatus As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridTextBoxColumnZip As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumnPhone As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents NullableDataGridComboBoxColumnPartTypeCd As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents cboSex As TALMEBEX.Infrastructure.Control.WICComboBox
    Friend WithEvents lblSex As System.Windows.Forms.Label
    Friend WithEvents lblSearchResults As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents DataGridTextBoxColumnInvestigator As System.Windows.Forms.DataGridTextBoxColumn
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.BodyPanel = New System.Windows.Forms.Panel
        Me.lblDateOfBirthValue = New System.Windows.Forms.Label
        Me.bsParticipant = New System.Windows.Forms.BindingSource(Me.components)
        Me.rtbSearchText = New System.Windows.Forms.RichTextBox
        Me.chkSex = New System.Windows.Forms.CheckBox
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.lblSearchResults = New System.Windows.Forms.Label
        Me.cboSex = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.lblSex = New System.Windows.Forms.Label
        Me.grdSearchResults = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.FamilyIDColumn = New System.Windows.Forms.DataGridViewLinkColumn
        Me.PersonIDColumn = New System.Windows.Forms.DataGridViewLinkColumn
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CategoryColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EndorserColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DOBColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.WICStatusColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsResults = New System.Windows.Forms.BindingSource(Me.components)
        Me.grpSearch = New System.Windows.Forms.GroupBox
        Me.chkDOB = New System.Windows.Forms.CheckBox
        Me.chkLastName = New System.Windows.Forms.CheckBox
        Me.chkFirstName = New System.Windows.Forms.CheckBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.txtLastName = New System.Windows.Forms.Label
        Me.lblMiddleName = New System.Windows.Forms.Label
        Me.lblLastName = New System.Windows.Forms.Label
        Me.lblFirstName = New System.Windows.Forms.Label
        Me.txtMiddleName = New System.Windows.Forms.Label
        Me.txtFirstName = New System.Windows.Forms.Label
        Me.lblDateofBirth = New System.Windows.Forms.Label
        Me.DataGridLinkLabelColumnFamilyID = New System.Windows.Forms.DataGridViewLinkColumn
        Me.DataGridTextBoxColumnAgencyClinic = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridLinkLabelColumnFFPersonId = New System.Windows.Forms.DataGridViewLinkColumn
        Me.DataGridTextBoxColumnFullName = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumnDateOfBirth = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumnSSN = New System.Windows.Forms.DataGridTextBoxColumn
        Me.NullableDataGridComboBoxColumnStatus = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DataGridTextBoxColumnZip = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumnPhone = New System.Windows.Forms.DataGridTextBoxColumn
        Me.NullableDataGridComboBoxColumnPartTypeCd = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DataGridTextBoxColumnInvestigator = New System.Windows.Forms.DataGridTextBoxColumn
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.BodyPanel.SuspendLayout()
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(268, 403)
        Me.lblModifiedUser.Size = New System.Drawing.Size(151, 14)
        Me.lblModifiedUser.UseMnemonic = False
        Me.lblModifiedUser.Visible = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(445, 402)
        Me.lblModifiedDate.UseMnemonic = False
        Me.lblModifiedDate.Visible = False
        '
        'BodyPanel
        '
        Me.BodyPanel.Controls.Add(Me.lblDateOfBirthValue)
        Me.BodyPanel.Controls.Add(Me.rtbSearchText)
        Me.BodyPanel.Controls.Add(Me.chkSex)
        Me.BodyPanel.Controls.Add(Me.btnNext)
        Me.BodyPanel.Controls.Add(Me.btnBack)
        Me.BodyPanel.Controls.Add(Me.lblSearchResults)
        Me.BodyPanel.Controls.Add(Me.cboSex)
        Me.BodyPanel.Controls.Add(Me.lblSex)
        Me.BodyPanel.Controls.Add(Me.grdSearchResults)
        Me.BodyPanel.Controls.Add(Me.grpSearch)
        Me.BodyPanel.Controls.Add(Me.chkDOB)
        Me.BodyPanel.Controls.Add(Me.chkLastName)
        Me.BodyPanel.Controls.Add(Me.chkFirstName)
        Me.BodyPanel.Controls.Add(Me.btnSearch)
        Me.BodyPanel.Controls.Add(Me.txtLastName)
        Me.BodyPanel.Controls.Add(Me.lblMiddleName)
        Me.BodyPanel.Controls.Add(Me.lblLastName)
        Me.BodyPanel.Controls.Add(Me.lblFirstName)
        Me.BodyPanel.Controls.Add(Me.txtMiddleName)
        Me.BodyPanel.Controls.Add(Me.txtFirstName)
        Me.BodyPanel.Controls.Add(Me.lblDateofBirth)
        Me.BodyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyPanel.Location = New System.Drawing.Point(0, 0)
        Me.BodyPanel.Name = "BodyPanel"
        Me.BodyPanel.Size = New System.Drawing.Size(704, 423)
        Me.BodyPanel.TabIndex = 0
        '
        'lblDateOfBirthValue
        '
        Me.lblDateOfBirthValue.BackColor = System.Drawing.Color.Transparent
        Me.lblDateOfBirthValue.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsParticipant, "FormattedBirthDt", True))
        Me.lblDateOfBirthValue.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateOfBirthValue.ForeColor = System.Drawing.Color.Black
        Me.lblDateOfBirthValue.Location = New System.Drawing.Point(86, 72)
        Me.lblDateOfBirthValue.Name = "lblDateOfBirthValue"
        Me.lblDateOfBirthValue.Size = New System.Drawing.Size(98, 13)
        Me.lblDateOfBirthValue.TabIndex = 17
        Me.lblDateOfBirthValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDateOfBirthValue.UseMnemonic = False
        '
        'bsParticipant
        '
        Me.bsParticipant.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant)
        '
        'rtbSearchText
        '
        Me.rtbSearchText.BackColor = System.Drawing.Color.WhiteSmoke
        Me.rtbSearchText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbSearchText.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.rtbSearchText.Location = New System.Drawing.Point(336, 6)
        Me.rtbSearchText.Name = "rtbSearchText"
        Me.rtbSearchText.ReadOnly = True
        Me.rtbSearchText.Size = New System.Drawing.Size(356, 96)
        Me.rtbSearchText.TabIndex = 14
        Me.rtbSearchText.Text = ""
        '
        'chkSex
        '
        Me.chkSex.Location = New System.Drawing.Point(252, 90)
        Me.chkSex.Name = "chkSex"
        Me.chkSex.Size = New System.Drawing.Size(68, 24)
        Me.chkSex.TabIndex = 5
        Me.chkSex.Text = "Include"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(595, 368)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 9
        Me.btnNext.Text = "Ne&xt"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(514, 368)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(75, 23)
        Me.btnBack.TabIndex = 8
        Me.btnBack.Text = "&Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'lblSearchResults
        '
        Me.lblSearchResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearchResults.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblSearchResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchResults.Location = New System.Drawing.Point(3, 154)
        Me.lblSearchResults.Name = "lblSearchResults"
        Me.lblSearchResults.Size = New System.Drawing.Size(698, 20)
        Me.lblSearchResults.TabIndex = 16
        Me.lblSearchResults.Text = "Search Results (State Wide Dual Participation)"
        Me.lblSearchResults.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSearchResults.UseMnemonic = False
        '
        'cboSex
        '
        Me.cboSex.AllowNull = False
        Me.cboSex.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("SelectedValue", Me.bsParticipant, "SexCd", True))
        Me.cboSex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSex.FormattingEnabled = True
        Me.cboSex.Location = New System.Drawing.Point(84, 92)
        Me.cboSex.MyActiveList = Nothing
        Me.cboSex.MyList = Nothing
        Me.cboSex.Name = "cboSex"
        Me.cboSex.ReadOnly = False
        Me.cboSex.Size = New System.Drawing.Size(87, 21)
        Me.cboSex.TabIndex = 0
        Me.cboSex.Type = TALMEBEX.Infrastructure.Control.AcceptedType.None
        '
        'lblSex
        '
        Me.lblSex.ForeColor = System.Drawing.Color.Black
        Me.lblSex.Location = New System.Drawing.Point(49, 95)
        Me.lblSex.Name = "lblSex"
        Me.lblSex.Size = New System.Drawing.Size(31, 13)
        Me.lblSex.TabIndex = 8
        Me.lblSex.Text = "Sex"
        Me.lblSex.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSex.UseMnemonic = False
        '
        'grdSearchResults
        '
        Me.grdSearchResults.AddRowButton = Nothing
        Me.grdSearchResults.AllowUserToAddRows = False
        Me.grdSearchResults.AllowUserToDeleteRows = False
        Me.grdSearchResults.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdSearchResults.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdSearchResults.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSearchResults.AutoGenerateColumns = False
        Me.grdSearchResults.BackgroundColor = System.Drawing.Color.LightGray
        Me.grdSearchResults.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdSearchResults.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSearchResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdSearchResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdSearchResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FamilyIDColumn, Me.PersonIDColumn, Me.NameColumn, Me.CategoryColumn, Me.EndorserColumn, Me.DOBColumn, Me.WICStatusColumn})
        Me.grdSearchResults.DataSource = Me.bsResults
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdSearchResults.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdSearchResults.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdSearchResults.EnableHeadersVisualStyles = False
        Me.grdSearchResults.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.grdSearchResults.GridColor = System.Drawing.SystemColors.Control
        Me.grdSearchResults.Location = New System.Drawing.Point(3, 174)
        Me.grdSearchResults.MultiSelect = False
        Me.grdSearchResults.Name = "grdSearchResults"
        Me.grdSearchResults.ReadOnly = True
        Me.grdSearchResults.RemoveRowButton = Nothing
        Me.grdSearchResults.RowEditing = -1
        Me.grdSearchResults.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdSearchResults.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdSearchResults.RowHeadersWidth = 21
        Me.grdSearchResults.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdSearchResults.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdSearchResults.RowValid = True
        Me.grdSearchResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdSearchResults.Size = New System.Drawing.Size(697, 178)
        Me.grdSearchResults.TabIndex = 7
        '
        'FamilyIDColumn
        '
        Me.FamilyIDColumn.DataPropertyName = "FFFamilyID"
        Me.FamilyIDColumn.HeaderText = "Family ID"
        Me.FamilyIDColumn.Name = "FamilyIDColumn"
        Me.FamilyIDColumn.ReadOnly = True
        Me.FamilyIDColumn.Width = 80
        '
        'PersonIDColumn
        '
        Me.PersonIDColumn.DataPropertyName = "FFMemberID"
        Me.PersonIDColumn.HeaderText = "Person ID"
        Me.PersonIDColumn.Name = "PersonIDColumn"
        Me.PersonIDColumn.ReadOnly = True
        Me.PersonIDColumn.Width = 80
        '
        'NameColumn
        '
        Me.NameColumn.DataPropertyName = "Name"
        Me.NameColumn.HeaderText = "Name"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        Me.NameColumn.Width = 280
        '
        'CategoryColumn
        '
        Me.CategoryColumn.DataPropertyName = "Category"
        Me.CategoryColumn.HeaderText = "Category"
        Me.CategoryColumn.Name = "CategoryColumn"
        Me.CategoryColumn.ReadOnly = True
        Me.CategoryColumn.Width = 160
        '
        'EndorserColumn
        '
        Me.EndorserColumn.DataPropertyName = "EndorserName"
        Me.EndorserColumn.HeaderText = ""
        Me.EndorserColumn.Name = "EndorserColumn"
        Me.EndorserColumn.ReadOnly = True
        Me.EndorserColumn.Width = 280
        '
        'DOBColumn
        '
        Me.DOBColumn.DataPropertyName = "BirthDt"
        Me.DOBColumn.HeaderText = "DOB"
        Me.DOBColumn.Name = "DOBColumn"
        Me.DOBColumn.ReadOnly = True
        Me.DOBColumn.Width = 80
        '
        'WICStatusColumn
        '
        Me.WICStatusColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.WICStatusColumn.DataPropertyName = "WICStatus"
        Me.WICStatusColumn.HeaderText = "WIC Status"
        Me.WICStatusColumn.MinimumWidth = 160
        Me.WICStatusColumn.Name = "WICStatusColumn"
        Me.WICStatusColumn.ReadOnly = True
        '
        'bsResults
        '
        Me.bsResults.DataMember = "cDualParticipantSearchList"
        Me.bsResults.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cDualParticipantSearchDatasetEntity)
        '
        'grpSearch
        '
        Me.grpSearch.Location = New System.Drawing.Point(324, 0)
        Me.grpSearch.Name = "grpSearch"
        Me.grpSearch.Size = New System.Drawing.Size(6, 120)
        Me.grpSearch.TabIndex = 14
        Me.grpSearch.TabStop = False
        Me.grpSearch.Text = "Search Criteria"
        '
        'chkDOB
        '
        Me.chkDOB.Location = New System.Drawing.Point(252, 69)
        Me.chkDOB.Name = "chkDOB"
        Me.chkDOB.Size = New System.Drawing.Size(68, 24)
        Me.chkDOB.TabIndex = 4
        Me.chkDOB.Text = "Include"
        '
        'chkLastName
        '
        Me.chkLastName.Location = New System.Drawing.Point(252, 48)
        Me.chkLastName.Name = "chkLastName"
        Me.chkLastName.Size = New System.Drawing.Size(74, 24)
        Me.chkLastName.TabIndex = 3
        Me.chkLastName.Text = "Wild Card"
        '
        'chkFirstName
        '
        Me.chkFirstName.Location = New System.Drawing.Point(252, 4)
        Me.chkFirstName.Name = "chkFirstName"
        Me.chkFirstName.Size = New System.Drawing.Size(73, 24)
        Me.chkFirstName.TabIndex = 2
        Me.chkFirstName.Text = "Wild Card"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.SystemColors.Control
        Me.btnSearch.Location = New System.Drawing.Point(605, 108)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(65, 22)
        Me.btnSearch.TabIndex = 6
        Me.btnSearch.Text = "&Search"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'txtLastName
        '
        Me.txtLastName.AutoEllipsis = True
        Me.txtLastName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtLastName.Location = New System.Drawing.Point(84, 54)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(164, 13)
        Me.txtLastName.TabIndex = 6
        Me.txtLastName.UseMnemonic = False
        '
        'lblMiddleName
        '
        Me.lblMiddleName.Location = New System.Drawing.Point(0, 26)
        Me.lblMiddleName.Name = "lblMiddleName"
        Me.lblMiddleName.Size = New System.Drawing.Size(80, 20)
        Me.lblMiddleName.TabIndex = 3
        Me.lblMiddleName.Text = "Middle Name:"
        Me.lblMiddleName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMiddleName.UseMnemonic = False
        '
        'lblLastName
        '
        Me.lblLastName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblLastName.ForeColor = System.Drawing.Color.Black
        Me.lblLastName.Location = New System.Drawing.Point(0, 48)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(80, 20)
        Me.lblLastName.TabIndex = 5
        Me.lblLastName.Text = "Last Name:"
        Me.lblLastName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblLastName.UseMnemonic = False
        '
        'lblFirstName
        '
        Me.lblFirstName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblFirstName.ForeColor = System.Drawing.Color.Black
        Me.lblFirstName.Location = New System.Drawing.Point(0, 4)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(80, 20)
        Me.lblFirstName.TabIndex = 0
        Me.lblFirstName.Text = "First Name:"
        Me.lblFirstName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFirstName.UseMnemonic = False
        '
        'txtMiddleName
        '
        Me.txtMiddleName.AutoEllipsis = True
        Me.txtMiddleName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtMiddleName.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsParticipant, "MiddleName", True))
        Me.txtMiddleName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.txtMiddleName.Location = New System.Drawing.Point(84, 31)
        Me.txtMiddleName.Name = "txtMiddleName"
        Me.txtMiddleName.Size = New System.Drawing.Size(164, 13)
        Me.txtMiddleName.TabIndex = 4
        Me.txtMiddleName.UseMnemonic = False
        '
        'txtFirstName
        '
        Me.txtFirstName.AutoEllipsis = True
        Me.txtFirstName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.txtFirstName.Location = New System.Drawing.Point(84, 8)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(164, 13)
        Me.txtFirstName.TabIndex = 1
        Me.txtFirstName.UseMnemonic = False
        '
        'lblDateofBirth
        '
        Me.lblDateofBirth.BackColor = System.Drawing.Color.Transparent
        Me.lblDateofBirth.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateofBirth.ForeColor = System.Drawing.Color.Black
        Me.lblDateofBirth.Location = New System.Drawing.Point(0, 68)
        Me.lblDateofBirth.Name = "lblDateofBirth"
        Me.lblDateofBirth.Size = New System.Drawing.Size(80, 20)
        Me.lblDateofBirth.TabIndex = 11
        Me.lblDateofBirth.Text = "Date of Birth:"
        Me.lblDateofBirth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDateofBirth.UseMnemonic = False
        '
        'DataGridLinkLabelColumnFamilyID
        '
        Me.DataGridLinkLabelColumnFamilyID.HeaderText = "Family ID"
        Me.DataGridLinkLabelColumnFamilyID.Name = "DataGridLinkLabelColumnFamilyID"
        Me.DataGridLinkLabelColumnFamilyID.Width = 65
        '
        'DataGridTextBoxColumnAgencyClinic
        '
        Me.DataGridTextBoxColumnAgencyClinic.Format = ""
        Me.DataGridTextBoxColumnAgencyClinic.FormatInfo = Nothing
        Me.DataGridTextBoxColumnAgencyClinic.HeaderText = "LA-Clinic"
        Me.DataGridTextBoxColumnAgencyClinic.MappingName = "AgencyClinic"
        Me.DataGridTextBoxColumnAgencyClinic.Width = 75
        '
        'DataGridLinkLabelColumnFFPersonId
        '
        Me.DataGridLinkLabelColumnFFPersonId.HeaderText = "Person ID"
        Me.DataGridLinkLabelColumnFFPersonId.Name = "DataGridLinkLabelColumnFFPersonId"
        Me.DataGridLinkLabelColumnFFPersonId.Width = 65
        '
        'DataGridTextBoxColumnFullName
        '
        Me.DataGridTextBoxColumnFullName.Format = ""
        Me.DataGridTextBoxColumnFullName.FormatInfo = Nothing
        Me.DataGridTextBoxColumnFullName.HeaderText = "Name"
        Me.DataGridTextBoxColumnFullName.MappingName = "FullName"
        Me.DataGridTextBoxColumnFullName.Width = 80
        '
        'DataGridTextBoxColumnDateOfBirth
        '
        Me.DataGridTextBoxColumnDateOfBirth.Format = ""
        Me.DataGridTextBoxColumnDateOfBirth.FormatInfo = Nothing
        Me.DataGridTextBoxColumnDateOfBirth.HeaderText = "DOB"
        Me.DataGridTextBoxColumnDateOfBirth.MappingName = "DateOfBirth"
        Me.DataGridTextBoxColumnDateOfBirth.Width = 75
        '
        'DataGridTextBoxColumnSSN
        '
        Me.DataGridTextBoxColumnSSN.Format = ""
        Me.DataGridTextBoxColumnSSN.FormatInfo = Nothing
        Me.DataGridTextBoxColumnSSN.HeaderText = "SSN"
        Me.DataGridTextBoxColumnSSN.MappingName = "SSN"
        Me.DataGridTextBoxColumnSSN.Width = 70
        '
        'NullableDataGridComboBoxColumnStatus
        '
        Me.NullableDataGridComboBoxColumnStatus.HeaderText = "WIC Status"
        Me.NullableDataGridComboBoxColumnStatus.Name = "NullableDataGridComboBoxColumnStatus"
        Me.NullableDataGridComboBoxColumnStatus.Width = 90
        '
        'DataGridTextBoxColumnZip
        '
        Me.DataGridTextBoxColumnZip.Format = ""
        Me.DataGridTextBoxColumnZip.FormatInfo = Nothing
        Me.DataGridTextBoxColumnZip.HeaderText = "Zip"
        Me.DataGridTextBoxColumnZip.MappingName = "Zip"
        Me.DataGridTextBoxColumnZip.Width = 50
        '
        'DataGridTextBoxColumnPhone
        '
        Me.DataGridTextBoxColumnPhone.Format = ""
        Me.DataGridTextBoxColumnPhone.FormatInfo = Nothing
        Me.DataGridTextBoxColumnPhone.HeaderText = "Phone"
        Me.DataGridTextBoxColumnPhone.MappingName = "Phone"
        Me.DataGridTextBoxColumnPhone.Width = 105
        '
        'NullableDataGridComboBoxColumnPartTypeCd
        '
        Me.NullableDataGridComboBoxColumnPartTypeCd.HeaderText = "Participant Type"
        Me.NullableDataGridComboBoxColumnPartTypeCd.Name = "NullableDataGridComboBoxColumnPartTypeCd"
        Me.NullableDataGridComboBoxColumnPartTypeCd.Width = 110
        '
        'DataGridTextBoxColumnInvestigator
        '
        Me.DataGridTextBoxColumnInvestigator.Format = ""
        Me.DataGridTextBoxColumnInvestigator.FormatInfo = Nothing
        Me.DataGridTextBoxColumnInvestigator.MappingName = "Investigator"
        Me.DataGridTextBoxColumnInvestigator.Width = 10
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'DualParticipantSearch
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(704, 445)
        Me.Controls.Add(Me.BodyPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Dual_Participant_Search_Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "DualParticipantSearch"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "Dual Participant Search"
        Me.Controls.SetChildIndex(Me.BodyPanel, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.BodyPanel.ResumeLayout(False)
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkSex As System.Windows.Forms.CheckBox
    Friend WithEvents rtbSearchText As System.Windows.Forms.RichTextBox
    Friend WithEvents bsResults As System.Windows.Forms.BindingSource
    Friend WithEvents bsParticipant As System.Windows.Forms.BindingSource
    Friend WithEvents FamilyIDColumn As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents PersonIDColumn As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CategoryColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EndorserColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DOBColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WICStatusColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents lblDateOfBirthValue As System.Windows.Forms.Label

End Class
