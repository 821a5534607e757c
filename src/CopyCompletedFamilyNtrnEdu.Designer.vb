<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CopyCompletedFamilyNtrnEdu
    Inherits Infrastructure.Layout.BaseClass_Simple_Popup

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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblSearchResults = New System.Windows.Forms.Label()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.bsParticipants = New System.Windows.Forms.BindingSource(Me.components)
        Me.grdParticipants = New Infrastructure.Control.WICDataGridView()
        Me.chkSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.FullNameFirstNameFirst = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Category = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.bsParticipants, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdParticipants, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(369, 273)
        Me.lblModifiedUser.Size = New System.Drawing.Size(10, 15)
        Me.lblModifiedUser.UseMnemonic = False
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(385, 273)
        Me.lblModifiedDate.Size = New System.Drawing.Size(10, 15)
        Me.lblModifiedDate.UseMnemonic = False
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(126, 276)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(207, 276)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cance&l"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblSearchResults
        '
        Me.lblSearchResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearchResults.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.lblSearchResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchResults.Location = New System.Drawing.Point(12, 16)
        Me.lblSearchResults.Name = "lblSearchResults"
        Me.lblSearchResults.Size = New System.Drawing.Size(383, 20)
        Me.lblSearchResults.TabIndex = 18
        Me.lblSearchResults.Text = "Nutrition Education"
        Me.lblSearchResults.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSearchResults.UseMnemonic = False
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'bsParticipants
        '
        Me.bsParticipants.DataSource = GetType(Global.TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant)
        '
        'grdParticipants
        '
        Me.grdParticipants.AddRowButton = Nothing
        Me.grdParticipants.AllowUserToAddRows = False
        Me.grdParticipants.AllowUserToDeleteRows = False
        Me.grdParticipants.AllowUserToResizeColumns = False
        Me.grdParticipants.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.grdParticipants.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.grdParticipants.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdParticipants.AutoGenerateColumns = False
        Me.grdParticipants.BackgroundColor = System.Drawing.Color.LightGray
        Me.grdParticipants.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdParticipants.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.ActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdParticipants.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdParticipants.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdParticipants.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chkSelected, Me.FullNameFirstNameFirst, Me.Category})
        Me.grdParticipants.DataSource = Me.bsParticipants
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdParticipants.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdParticipants.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdParticipants.EnableHeadersVisualStyles = False
        Me.grdParticipants.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.grdParticipants.GridColor = System.Drawing.SystemColors.Control
        Me.grdParticipants.Location = New System.Drawing.Point(12, 36)
        Me.grdParticipants.MultiSelect = False
        Me.grdParticipants.Name = "grdParticipants"
        Me.grdParticipants.RemoveRowButton = Nothing
        Me.grdParticipants.RowEditing = -1
        Me.grdParticipants.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdParticipants.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdParticipants.RowHeadersWidth = 21
        Me.grdParticipants.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdParticipants.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdParticipants.RowValid = True
        Me.grdParticipants.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdParticipants.Size = New System.Drawing.Size(383, 222)
        Me.grdParticipants.TabIndex = 0
        '
        'chkSelected
        '
        Me.chkSelected.DataPropertyName = "SelectedForCopying"
        Me.chkSelected.HeaderText = ""
        Me.chkSelected.Name = "chkSelected"
        Me.chkSelected.TrueValue = "True"
        Me.chkSelected.Width = 20
        '
        'FullNameFirstNameFirst
        '
        Me.FullNameFirstNameFirst.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FullNameFirstNameFirst.DataPropertyName = "FullNameFirstNameFirst"
        Me.FullNameFirstNameFirst.HeaderText = "Participant Name"
        Me.FullNameFirstNameFirst.Name = "FullNameFirstNameFirst"
        Me.FullNameFirstNameFirst.ReadOnly = True
        '
        'Category
        '
        Me.Category.DataPropertyName = "Category"
        Me.Category.HeaderText = "Category"
        Me.Category.Name = "Category"
        Me.Category.ReadOnly = True
        '
        'CopyCompletedFamilyNtrnEdu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(408, 330)
        Me.Controls.Add(Me.grdParticipants)
        Me.Controls.Add(Me.lblSearchResults)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Education_and_Care_Panels/Family_Care_Plan_Nutrition_Educ" & _
                "ation_Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "CopyCompletedFamilyNtrnEdu"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "Family Care Plan Nutrition Education"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.lblSearchResults, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.grdParticipants, 0)
        CType(Me.bsParticipants, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdParticipants, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblSearchResults As System.Windows.Forms.Label
    Friend WithEvents bsParticipants As System.Windows.Forms.BindingSource
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents grdParticipants As Infrastructure.Control.WICDataGridView
    Friend WithEvents chkSelected As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FullNameFirstNameFirst As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Category As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
