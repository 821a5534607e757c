<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FamilyMemberHistory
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblNameData = New System.Windows.Forms.Label
        Me.bsParticipant = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblFamilyMemberHistoryHeader = New System.Windows.Forms.Label
        Me.grdFamilyMemberHistory = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.colClinicID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFamilyID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEndorser = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colEndDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colLastCardNumber = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsRetreival = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblName = New System.Windows.Forms.Label
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdFamilyMemberHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsRetreival, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(12, 350)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(514, 350)
        Me.lblModifiedDate.UseMnemonic = False
        '
        'lblNameData
        '
        Me.lblNameData.AutoEllipsis = True
        Me.lblNameData.DataBindings.Add(New TALMEBEX.Infrastructure.Control.WicBinding("Text", Me.bsParticipant, "FullNameFirstNameFirst", True))
        Me.lblNameData.Location = New System.Drawing.Point(61, 13)
        Me.lblNameData.Name = "lblNameData"
        Me.lblNameData.Size = New System.Drawing.Size(535, 13)
        Me.lblNameData.TabIndex = 9
        Me.lblNameData.UseMnemonic = False
        '
        'bsParticipant
        '
        Me.bsParticipant.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant)
        '
        'lblFamilyMemberHistoryHeader
        '
        Me.lblFamilyMemberHistoryHeader.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblFamilyMemberHistoryHeader.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblFamilyMemberHistoryHeader.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFamilyMemberHistoryHeader.Location = New System.Drawing.Point(16, 37)
        Me.lblFamilyMemberHistoryHeader.Name = "lblFamilyMemberHistoryHeader"
        Me.lblFamilyMemberHistoryHeader.Size = New System.Drawing.Size(580, 13)
        Me.lblFamilyMemberHistoryHeader.TabIndex = 10
        Me.lblFamilyMemberHistoryHeader.Text = "Participant History"
        Me.lblFamilyMemberHistoryHeader.UseMnemonic = False
        '
        'grdFamilyMemberHistory
        '
        Me.grdFamilyMemberHistory.AddRowButton = Nothing
        Me.grdFamilyMemberHistory.AllowUserToAddRows = False
        Me.grdFamilyMemberHistory.AllowUserToDeleteRows = False
        Me.grdFamilyMemberHistory.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdFamilyMemberHistory.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdFamilyMemberHistory.AutoGenerateColumns = False
        Me.grdFamilyMemberHistory.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdFamilyMemberHistory.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdFamilyMemberHistory.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdFamilyMemberHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFamilyMemberHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colClinicID, Me.colFamilyID, Me.colEndorser, Me.colEndDate, Me.colLastCardNumber})
        Me.grdFamilyMemberHistory.DataSource = Me.bsRetreival
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdFamilyMemberHistory.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdFamilyMemberHistory.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdFamilyMemberHistory.EnableHeadersVisualStyles = False
        Me.grdFamilyMemberHistory.GridColor = System.Drawing.SystemColors.Control
        Me.grdFamilyMemberHistory.Location = New System.Drawing.Point(17, 50)
        Me.grdFamilyMemberHistory.MultiSelect = False
        Me.grdFamilyMemberHistory.Name = "grdFamilyMemberHistory"
        Me.grdFamilyMemberHistory.ReadOnly = True
        Me.grdFamilyMemberHistory.RemoveRowButton = Nothing
        Me.grdFamilyMemberHistory.RowEditing = -1
        Me.grdFamilyMemberHistory.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdFamilyMemberHistory.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdFamilyMemberHistory.RowHeadersWidth = 21
        Me.grdFamilyMemberHistory.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdFamilyMemberHistory.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdFamilyMemberHistory.RowValid = True
        Me.grdFamilyMemberHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdFamilyMemberHistory.Size = New System.Drawing.Size(577, 239)
        Me.grdFamilyMemberHistory.TabIndex = 11
        '
        'colClinicID
        '
        Me.colClinicID.DataPropertyName = "LAIDClinicID"
        Me.colClinicID.HeaderText = "LA ID/Clinic"
        Me.colClinicID.Name = "colClinicID"
        Me.colClinicID.ReadOnly = True
        Me.colClinicID.Width = 80
        '
        'colFamilyID
        '
        Me.colFamilyID.DataPropertyName = "FFFamilyID"
        Me.colFamilyID.HeaderText = "Family ID"
        Me.colFamilyID.Name = "colFamilyID"
        Me.colFamilyID.ReadOnly = True
        Me.colFamilyID.Width = 80
        '
        'colEndorser
        '
        Me.colEndorser.DataPropertyName = "PGFullName"
        Me.colEndorser.HeaderText = "Endorser"
        Me.colEndorser.Name = "colEndorser"
        Me.colEndorser.ReadOnly = True
        Me.colEndorser.Width = 160
        '
        'colEndDate
        '
        Me.colEndDate.DataPropertyName = "EndDt"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Format = "MM/dd/yyyy"
        Me.colEndDate.DefaultCellStyle = DataGridViewCellStyle6
        Me.colEndDate.HeaderText = "End Date"
        Me.colEndDate.Name = "colEndDate"
        Me.colEndDate.ReadOnly = True
        Me.colEndDate.Width = 80
        '
        'colLastCardNumber
        '
        Me.colLastCardNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colLastCardNumber.DataPropertyName = "EBTCardNr"
        DataGridViewCellStyle7.Format = "######## - ########"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.colLastCardNumber.DefaultCellStyle = DataGridViewCellStyle7
        Me.colLastCardNumber.HeaderText = "Last PAN"
        Me.colLastCardNumber.Name = "colLastCardNumber"
        Me.colLastCardNumber.ReadOnly = True
        '
        'bsRetreival
        '
        Me.bsRetreival.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipantRetrieval)
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(264, 295)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblName.ForeColor = System.Drawing.Color.Black
        Me.lblName.Location = New System.Drawing.Point(16, 13)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(38, 13)
        Me.lblName.TabIndex = 13
        Me.lblName.Text = "Name:"
        Me.lblName.UseMnemonic = False
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'FamilyMemberHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(613, 395)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grdFamilyMemberHistory)
        Me.Controls.Add(Me.lblFamilyMemberHistoryHeader)
        Me.Controls.Add(Me.lblNameData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Family_Intake_Panels/Participant_History_Pop-up_Window.h" & _
                "tm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "FamilyMemberHistory"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.Text = "Family Member History"
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblNameData, 0)
        Me.Controls.SetChildIndex(Me.lblFamilyMemberHistoryHeader, 0)
        Me.Controls.SetChildIndex(Me.grdFamilyMemberHistory, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.lblName, 0)
        CType(Me.bsParticipant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdFamilyMemberHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsRetreival, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNameData As System.Windows.Forms.Label
    Friend WithEvents lblFamilyMemberHistoryHeader As System.Windows.Forms.Label
    Friend WithEvents grdFamilyMemberHistory As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents bsParticipant As System.Windows.Forms.BindingSource
    Friend WithEvents bsRetreival As System.Windows.Forms.BindingSource
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents colClinicID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFamilyID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEndorser As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEndDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastCardNumber As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
