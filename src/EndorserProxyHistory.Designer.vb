<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EndorserProxyHistory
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
        Me.bsFamilyMember = New System.Windows.Forms.BindingSource(Me.components)
        Me.grdFamilyMemberHistory = New TALMEBEX.Infrastructure.Control.WICDataGridView
        Me.MemberType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BeginDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EndDtDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.bsHistory = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblFamilyMemberHistoryHeader = New System.Windows.Forms.Label
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.bsFamilyMember, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdFamilyMemberHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(111, 283)
        Me.lblModifiedUser.Size = New System.Drawing.Size(212, 14)
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(353, 283)
        '
        'bsFamilyMember
        '
        Me.bsFamilyMember.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember)
        '
        'grdFamilyMemberHistory
        '
        Me.grdFamilyMemberHistory.AddRowButton = Nothing
        Me.grdFamilyMemberHistory.AllowUserToAddRows = False
        Me.grdFamilyMemberHistory.AllowUserToDeleteRows = False
        Me.grdFamilyMemberHistory.AllowUserToResizeColumns = False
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
        Me.grdFamilyMemberHistory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MemberType, Me.BeginDtDataGridViewTextBoxColumn, Me.EndDtDataGridViewTextBoxColumn})
        Me.grdFamilyMemberHistory.DataSource = Me.bsHistory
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
        Me.grdFamilyMemberHistory.Location = New System.Drawing.Point(17, 46)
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
        Me.grdFamilyMemberHistory.Size = New System.Drawing.Size(394, 194)
        Me.grdFamilyMemberHistory.TabIndex = 11
        '
        'MemberType
        '
        Me.MemberType.DataPropertyName = "MemberTypeTruncated"
        Me.MemberType.HeaderText = "Type"
        Me.MemberType.Name = "MemberType"
        Me.MemberType.ReadOnly = True
        Me.MemberType.Width = 200
        '
        'BeginDtDataGridViewTextBoxColumn
        '
        Me.BeginDtDataGridViewTextBoxColumn.DataPropertyName = "BeginDt"
        DataGridViewCellStyle6.Format = "MM/dd/yyyy"
        Me.BeginDtDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.BeginDtDataGridViewTextBoxColumn.HeaderText = "Begin Date"
        Me.BeginDtDataGridViewTextBoxColumn.Name = "BeginDtDataGridViewTextBoxColumn"
        Me.BeginDtDataGridViewTextBoxColumn.ReadOnly = True
        Me.BeginDtDataGridViewTextBoxColumn.Width = 80
        '
        'EndDtDataGridViewTextBoxColumn
        '
        Me.EndDtDataGridViewTextBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.EndDtDataGridViewTextBoxColumn.DataPropertyName = "EndDt"
        DataGridViewCellStyle7.Format = "MM/dd/yyyy"
        Me.EndDtDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle7
        Me.EndDtDataGridViewTextBoxColumn.HeaderText = "End Date"
        Me.EndDtDataGridViewTextBoxColumn.Name = "EndDtDataGridViewTextBoxColumn"
        Me.EndDtDataGridViewTextBoxColumn.ReadOnly = True
        '
        'bsHistory
        '
        Me.bsHistory.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cProxyEndorserApproval)
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(177, 246)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblFamilyMemberHistoryHeader
        '
        Me.lblFamilyMemberHistoryHeader.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblFamilyMemberHistoryHeader.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFamilyMemberHistoryHeader.Location = New System.Drawing.Point(17, 31)
        Me.lblFamilyMemberHistoryHeader.Name = "lblFamilyMemberHistoryHeader"
        Me.lblFamilyMemberHistoryHeader.Size = New System.Drawing.Size(395, 15)
        Me.lblFamilyMemberHistoryHeader.TabIndex = 10
        Me.lblFamilyMemberHistoryHeader.Text = "History"
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'EndorserProxyHistory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(429, 320)
        Me.Controls.Add(Me.grdFamilyMemberHistory)
        Me.Controls.Add(Me.lblFamilyMemberHistoryHeader)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Family_Intake_Panels/Family_Member_History_Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "EndorserProxyHistory"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.Text = ""
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.lblFamilyMemberHistoryHeader, 0)
        Me.Controls.SetChildIndex(Me.grdFamilyMemberHistory, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        CType(Me.bsFamilyMember, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdFamilyMemberHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdFamilyMemberHistory As TALMEBEX.Infrastructure.Control.WICDataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents bsHistory As System.Windows.Forms.BindingSource
    Friend WithEvents bsFamilyMember As System.Windows.Forms.BindingSource
    Friend WithEvents lblFamilyMemberHistoryHeader As System.Windows.Forms.Label
    Friend WithEvents MemberType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BeginDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EndDtDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
End Class
