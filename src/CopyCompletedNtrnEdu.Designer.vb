<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CopyCompletedNtrnEdu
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblSearchResults = New System.Windows.Forms.Label()
        Me.hpHelp = New System.Windows.Forms.HelpProvider()
        Me.grdNutritionEducation = New TALMEBEX.Infrastructure.Control.WICDataGridView()
        Me.bsParticipants = New System.Windows.Forms.BindingSource(Me.components)
        Me.ChkBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColParticipant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.grdNutritionEducation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsParticipants, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(207, 276)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cance&l"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblSearchResults
        '
        Me.lblSearchResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearchResults.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblSearchResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchResults.Location = New System.Drawing.Point(12, 16)
        Me.lblSearchResults.Name = "lblSearchResults"
        Me.lblSearchResults.Size = New System.Drawing.Size(384, 20)
        Me.lblSearchResults.TabIndex = 18
        Me.lblSearchResults.Text = "Copy Completed Nutritional Education Topic(s) to Participants"
        Me.lblSearchResults.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSearchResults.UseMnemonic = False
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'grdNutritionEducation
        '
        Me.grdNutritionEducation.AddRowButton = Nothing
        Me.grdNutritionEducation.AllowUserToAddRows = False
        Me.grdNutritionEducation.AllowUserToDeleteRows = False
        Me.grdNutritionEducation.AllowUserToResizeColumns = False
        Me.grdNutritionEducation.AllowUserToResizeRows = False
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdNutritionEducation.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle6
        Me.grdNutritionEducation.AutoGenerateColumns = False
        Me.grdNutritionEducation.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdNutritionEducation.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdNutritionEducation.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[None]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdNutritionEducation.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.grdNutritionEducation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdNutritionEducation.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ChkBoxColumn, Me.ColParticipant, Me.ColCategory})
        Me.grdNutritionEducation.DataSource = Me.bsParticipants
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.MidnightBlue
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.CadetBlue
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdNutritionEducation.DefaultCellStyle = DataGridViewCellStyle8
        Me.grdNutritionEducation.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdNutritionEducation.EnableHeadersVisualStyles = False
        Me.grdNutritionEducation.GridColor = System.Drawing.SystemColors.Control
        Me.grdNutritionEducation.Location = New System.Drawing.Point(13, 36)
        Me.grdNutritionEducation.MultiSelect = False
        Me.grdNutritionEducation.Name = "grdNutritionEducation"
        Me.grdNutritionEducation.RemoveRowButton = Nothing
        Me.grdNutritionEducation.RowEditing = -1
        Me.grdNutritionEducation.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[None]
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdNutritionEducation.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.grdNutritionEducation.RowHeadersWidth = 21
        Me.grdNutritionEducation.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdNutritionEducation.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.grdNutritionEducation.RowValid = True
        Me.grdNutritionEducation.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grdNutritionEducation.ShowEditingIcon = False
        Me.hpHelp.SetShowHelp(Me.grdNutritionEducation, False)
        Me.grdNutritionEducation.Size = New System.Drawing.Size(383, 190)
        Me.grdNutritionEducation.TabIndex = 19
        '
        'bsParticipants
        '
        Me.bsParticipants.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant)
        '
        'ChkBoxColumn
        '
        Me.ChkBoxColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ChkBoxColumn.HeaderText = ""
        Me.ChkBoxColumn.Name = "ChkBoxColumn"
        Me.ChkBoxColumn.Width = 30
        '
        'ColParticipant
        '
        Me.ColParticipant.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColParticipant.DataPropertyName = "FullNameFirstNameFirst"
        Me.ColParticipant.HeaderText = "Participants"
        Me.ColParticipant.Name = "ColParticipant"
        Me.ColParticipant.ReadOnly = True
        Me.ColParticipant.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColParticipant.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ColParticipant.Width = 171
        '
        'ColCategory
        '
        Me.ColCategory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColCategory.DataPropertyName = "DisplayCategory"
        Me.ColCategory.FillWeight = 142.3858!
        Me.ColCategory.HeaderText = "Category"
        Me.ColCategory.Name = "ColCategory"
        Me.ColCategory.ReadOnly = True
        Me.ColCategory.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColCategory.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CopyCompletedNtrnEdu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(408, 330)
        Me.Controls.Add(Me.grdNutritionEducation)
        Me.Controls.Add(Me.lblSearchResults)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Education_and_Care_Panels/Copy_Pop-up_Window.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "CopyCompletedNtrnEdu"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "Copy"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.lblSearchResults, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.grdNutritionEducation, 0)
        CType(Me.grdNutritionEducation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsParticipants, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblSearchResults As System.Windows.Forms.Label
    Friend WithEvents bsParticipants As System.Windows.Forms.BindingSource
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents grdNutritionEducation As Infrastructure.Control.WICDataGridView
    Friend WithEvents ChkBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColParticipant As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColCategory As System.Windows.Forms.DataGridViewTextBoxColumn


End Class
