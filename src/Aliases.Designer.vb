Option Explicit On
Option Strict On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Aliases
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblNameData = New System.Windows.Forms.Label
        Me.bsMember = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblName = New System.Windows.Forms.Label
        Me.lblAliases = New System.Windows.Forms.Label
        Me.btnAddRow = New System.Windows.Forms.Button
        Me.btnRemoveRow = New System.Windows.Forms.Button
        Me.grdAliases = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.colEffectiveDate = New TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
        Me.colFirstName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMiddleName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colLastname = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSuffix = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsAliases = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.bsMember, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdAliases, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsAliases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(10, 346)
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(495, 346)
        '
        'lblNameData
        '
        Me.lblNameData.AutoEllipsis = True
        Me.lblNameData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsMember, "FullNameFirstNameFirst", True))
        Me.lblNameData.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblNameData.Location = New System.Drawing.Point(55, 17)
        Me.lblNameData.Name = "lblNameData"
        Me.lblNameData.Size = New System.Drawing.Size(536, 13)
        Me.lblNameData.TabIndex = 11
        '
        'bsMember
        '
        Me.bsMember.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember)
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.Blue
        Me.lblName.Location = New System.Drawing.Point(13, 17)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(42, 13)
        Me.lblName.TabIndex = 10
        Me.lblName.Text = "Name:"
        '
        'lblAliases
        '
        Me.lblAliases.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblAliases.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblAliases.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAliases.Location = New System.Drawing.Point(109, 44)
        Me.lblAliases.Name = "lblAliases"
        Me.lblAliases.Size = New System.Drawing.Size(482, 14)
        Me.lblAliases.TabIndex = 12
        Me.lblAliases.Text = "List of Aliases"
        '
        'btnAddRow
        '
        Me.btnAddRow.Location = New System.Drawing.Point(13, 65)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(89, 23)
        Me.btnAddRow.TabIndex = 13
        Me.btnAddRow.Text = "&Add Row"
        Me.btnAddRow.UseVisualStyleBackColor = True
        '
        'btnRemoveRow
        '
        Me.btnRemoveRow.Location = New System.Drawing.Point(13, 87)
        Me.btnRemoveRow.Name = "btnRemoveRow"
        Me.btnRemoveRow.Size = New System.Drawing.Size(89, 23)
        Me.btnRemoveRow.TabIndex = 14
        Me.btnRemoveRow.Text = "&Remove Row"
        Me.btnRemoveRow.UseVisualStyleBackColor = True
        '
        'grdAliases
        '
        Me.grdAliases.AddRowButton = Nothing
        Me.grdAliases.AllowUserToAddRows = False
        Me.grdAliases.AllowUserToDeleteRows = False
        Me.grdAliases.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdAliases.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.grdAliases.AutoGenerateColumns = False
        Me.grdAliases.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdAliases.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAliases.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdAliases.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAliases.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEffectiveDate, Me.colFirstName, Me.colMiddleName, Me.colLastname, Me.colSuffix})
        Me.grdAliases.DataSource = Me.bsAliases
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdAliases.DefaultCellStyle = DataGridViewCellStyle5
        Me.grdAliases.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdAliases.EnableHeadersVisualStyles = False
        Me.grdAliases.GridColor = System.Drawing.SystemColors.Control
        Me.grdAliases.Location = New System.Drawing.Point(108, 58)
        Me.grdAliases.MultiSelect = False
        Me.grdAliases.Name = "grdAliases"
        Me.grdAliases.RemoveRowButton = Nothing
        Me.grdAliases.RowEditing = -1
        Me.grdAliases.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdAliases.RowHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdAliases.RowHeadersWidth = 21
        Me.grdAliases.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdAliases.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.grdAliases.RowValid = True
        Me.grdAliases.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdAliases.Size = New System.Drawing.Size(482, 238)
        Me.grdAliases.TabIndex = 15
        '
        'colEffectiveDate
        '
        Me.colEffectiveDate.BindType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.BindTypes.Int
        Me.colEffectiveDate.CustomFormat = "MM/dd/yyyy"
        Me.colEffectiveDate.DataPropertyName = "RecordedDt"
        Me.colEffectiveDate.DateType = TALMEBEX.Infrastructure.Control.WICDateTimePicker.DateTypes.DT
        Me.colEffectiveDate.Frozen = True
        Me.colEffectiveDate.HeaderText = "Effective Date"
        Me.colEffectiveDate.Name = "colEffectiveDate"
        Me.colEffectiveDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colEffectiveDate.UseUTC = False
        Me.colEffectiveDate.Width = 90
        '
        'colFirstName
        '
        Me.colFirstName.DataPropertyName = "FirstName"
        Me.colFirstName.HeaderText = "First Name"
        Me.colFirstName.MaxInputLength = 30
        Me.colFirstName.Name = "colFirstName"
        Me.colFirstName.Width = 110
        '
        'colMiddleName
        '
        Me.colMiddleName.DataPropertyName = "MiddleName"
        Me.colMiddleName.HeaderText = "Middle Name"
        Me.colMiddleName.MaxInputLength = 30
        Me.colMiddleName.Name = "colMiddleName"
        '
        'colLastname
        '
        Me.colLastname.DataPropertyName = "LastName"
        Me.colLastname.HeaderText = "Last Name"
        Me.colLastname.MaxInputLength = 30
        Me.colLastname.Name = "colLastname"
        Me.colLastname.Width = 110
        '
        'colSuffix
        '
        Me.colSuffix.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colSuffix.DataPropertyName = "LastNameSuffix"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colSuffix.DefaultCellStyle = DataGridViewCellStyle6
        Me.colSuffix.HeaderText = "Suffix"
        Me.colSuffix.MaxInputLength = 4
        Me.colSuffix.MinimumWidth = 30
        Me.colSuffix.Name = "colSuffix"
        '
        'bsAliases
        '
        Me.bsAliases.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFMAlias)
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(269, 302)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 16
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'Aliases
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(613, 395)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grdAliases)
        Me.Controls.Add(Me.btnRemoveRow)
        Me.Controls.Add(Me.btnAddRow)
        Me.Controls.Add(Me.lblAliases)
        Me.Controls.Add(Me.lblNameData)
        Me.Controls.Add(Me.lblName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels\Family_Intake_Panels/Aliases_Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "Aliases"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "Aliases"
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblName, 0)
        Me.Controls.SetChildIndex(Me.lblNameData, 0)
        Me.Controls.SetChildIndex(Me.lblAliases, 0)
        Me.Controls.SetChildIndex(Me.btnAddRow, 0)
        Me.Controls.SetChildIndex(Me.btnRemoveRow, 0)
        Me.Controls.SetChildIndex(Me.grdAliases, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        CType(Me.bsMember, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdAliases, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsAliases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNameData As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblAliases As System.Windows.Forms.Label
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents btnRemoveRow As System.Windows.Forms.Button
    Friend WithEvents grdAliases As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents bsAliases As System.Windows.Forms.BindingSource
    Friend WithEvents bsMember As System.Windows.Forms.BindingSource
    Friend WithEvents colEffectiveDate As TALMEBEX.Infrastructure.Control.DataGridViewDatePickerColumn
    Friend WithEvents colFirstName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMiddleName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSuffix As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider

End Class
