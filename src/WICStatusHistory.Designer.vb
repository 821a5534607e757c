<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WICStatusHistory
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblName = New System.Windows.Forms.Label
        Me.lblNameData = New System.Windows.Forms.Label
        Me.bsParticipant = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblStatusHistoryHeader = New System.Windows.Forms.Label
        Me.grdStatusHistory = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colReason = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colStaffPerson = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsStatus = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdStatusHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(297, 361)
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(537, 361)
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.Blue
        Me.lblName.Location = New System.Drawing.Point(21, 13)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(42, 13)
        Me.lblName.TabIndex = 6
        Me.lblName.Text = "Name:"
        '
        'lblNameData
        '
        Me.lblNameData.AutoEllipsis = True
        Me.lblNameData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsParticipant, "FullNameFirstNameFirst", True))
        Me.lblNameData.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNameData.Location = New System.Drawing.Point(70, 13)
        Me.lblNameData.Name = "lblNameData"
        Me.lblNameData.Size = New System.Drawing.Size(526, 13)
        Me.lblNameData.TabIndex = 7
        '
        'bsParticipant
        '
        Me.bsParticipant.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant)
        '
        'lblStatusHistoryHeader
        '
        Me.lblStatusHistoryHeader.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblStatusHistoryHeader.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblStatusHistoryHeader.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusHistoryHeader.Location = New System.Drawing.Point(16, 37)
        Me.lblStatusHistoryHeader.Name = "lblStatusHistoryHeader"
        Me.lblStatusHistoryHeader.Size = New System.Drawing.Size(580, 13)
        Me.lblStatusHistoryHeader.TabIndex = 8
        Me.lblStatusHistoryHeader.Text = "WIC Status History"
        '
        'grdStatusHistory
        '
        Me.grdStatusHistory.AddRowButton = Nothing
        Me.grdStatusHistory.AllowUserToAddRows = False
        Me.grdStatusHistory.AllowUserToDeleteRows = False
        Me.grdStatusHistory.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdStatusHistory.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.grdStatusHistory.AutoGenerateColumns = False
        Me.grdStatusHistory.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdStatusHistory.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdStatusHistory.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdStatusHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdStatusHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colStatus, Me.colReason, Me.colStaffPerson})
        Me.grdStatusHistory.DataSource = Me.bsStatus
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdStatusHistory.DefaultCellStyle = DataGridViewCellStyle7
        Me.grdStatusHistory.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdStatusHistory.EnableHeadersVisualStyles = False
        Me.grdStatusHistory.GridColor = System.Drawing.SystemColors.Control
        Me.grdStatusHistory.Location = New System.Drawing.Point(16, 50)
        Me.grdStatusHistory.MultiSelect = False
        Me.grdStatusHistory.Name = "grdStatusHistory"
        Me.grdStatusHistory.ReadOnly = True
        Me.grdStatusHistory.RemoveRowButton = Nothing
        Me.grdStatusHistory.RowEditing = -1
        Me.grdStatusHistory.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdStatusHistory.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.grdStatusHistory.RowHeadersWidth = 21
        Me.grdStatusHistory.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdStatusHistory.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.grdStatusHistory.RowValid = True
        Me.grdStatusHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdStatusHistory.Size = New System.Drawing.Size(580, 262)
        Me.grdStatusHistory.TabIndex = 9
        '
        'colDate
        '
        Me.colDate.DataPropertyName = "RecordedDt"
        DataGridViewCellStyle10.Format = "MM/dd/yyyy"
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle10
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        Me.colDate.Width = 80
        '
        'colStatus
        '
        Me.colStatus.DataPropertyName = "Status"
        Me.colStatus.HeaderText = "WIC Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        '
        'colReason
        '
        Me.colReason.DataPropertyName = "Reason"
        Me.colReason.HeaderText = "Reason"
        Me.colReason.Name = "colReason"
        Me.colReason.ReadOnly = True
        Me.colReason.Width = 250
        '
        'colStaffPerson
        '
        Me.colStaffPerson.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colStaffPerson.DataPropertyName = "InsertUserName"
        Me.colStaffPerson.HeaderText = "Staff Person"
        Me.colStaffPerson.Name = "colStaffPerson"
        Me.colStaffPerson.ReadOnly = True
        '
        'bsStatus
        '
        Me.bsStatus.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipantStatus)
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(265, 326)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 10
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "InsertUserName"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Staff Person"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 240
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "InsertUserName"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Staff Person"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 110
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'WICStatusHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(613, 395)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grdStatusHistory)
        Me.Controls.Add(Me.lblNameData)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblStatusHistoryHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Family_Intake_Panels/WIC_Status_History_Pop-up_Window." & _
                "htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "WICStatusHistory"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.Text = "WIC Status History"
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblStatusHistoryHeader, 0)
        Me.Controls.SetChildIndex(Me.lblName, 0)
        Me.Controls.SetChildIndex(Me.lblNameData, 0)
        Me.Controls.SetChildIndex(Me.grdStatusHistory, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdStatusHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblNameData As System.Windows.Forms.Label
    Friend WithEvents lblStatusHistoryHeader As System.Windows.Forms.Label
    Friend WithEvents grdStatusHistory As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents bsParticipant As System.Windows.Forms.BindingSource
    Friend WithEvents bsStatus As System.Windows.Forms.BindingSource
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colReason As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStaffPerson As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
End Class
