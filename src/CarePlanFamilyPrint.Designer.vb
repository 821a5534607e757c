<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CarePlanFamilyPrint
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
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.extPopup = New TALMEBEX.Infrastructure.Control.WICExtender
        Me.lblStartDate = New System.Windows.Forms.Label
        Me.lblEndDate = New System.Windows.Forms.Label
        Me.WicDateTimePickerStartDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.WicDateTimePickerEndDate = New TALMEBEX.Infrastructure.Control.WICDateTimePicker
        Me.btnOK = New System.Windows.Forms.Button
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.Location = New System.Drawing.Point(60, 164)
        Me.extPopup.SetRequired(Me.lblModifiedUser, False)
        Me.lblModifiedUser.Size = New System.Drawing.Size(213, 14)
        '
        'lblModifiedDate
        '
        Me.lblModifiedDate.Location = New System.Drawing.Point(285, 164)
        Me.extPopup.SetRequired(Me.lblModifiedDate, False)
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(183, 122)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cance&l"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 18)
        Me.Label1.Name = "Label1"
        Me.extPopup.SetRequired(Me.Label1, False)
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Enter Date Range"
        '
        'lblStartDate
        '
        Me.lblStartDate.ForeColor = System.Drawing.Color.Red
        Me.lblStartDate.Location = New System.Drawing.Point(79, 44)
        Me.lblStartDate.Name = "lblStartDate"
        Me.extPopup.SetRequired(Me.lblStartDate, True)
        Me.lblStartDate.Size = New System.Drawing.Size(71, 13)
        Me.lblStartDate.TabIndex = 10
        Me.lblStartDate.Text = "*Start Date"
        Me.lblStartDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEndDate
        '
        Me.lblEndDate.ForeColor = System.Drawing.Color.Red
        Me.lblEndDate.Location = New System.Drawing.Point(82, 74)
        Me.lblEndDate.Name = "lblEndDate"
        Me.extPopup.SetRequired(Me.lblEndDate, True)
        Me.lblEndDate.Size = New System.Drawing.Size(68, 13)
        Me.lblEndDate.TabIndex = 12
        Me.lblEndDate.Text = "*End Date"
        Me.lblEndDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'WicDateTimePickerStartDate
        '
        Me.WicDateTimePickerStartDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.WicDateTimePickerStartDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.WicDateTimePickerStartDate.CanBeNull = False
        Me.WicDateTimePickerStartDate.CustomFormat = "MM/dd/yyyy"
        Me.WicDateTimePickerStartDate.IncompleteDate = False
        Me.WicDateTimePickerStartDate.Location = New System.Drawing.Point(156, 41)
        Me.WicDateTimePickerStartDate.Name = "WicDateTimePickerStartDate"
        Me.WicDateTimePickerStartDate.ReadOnly = False
        Me.WicDateTimePickerStartDate.Size = New System.Drawing.Size(100, 20)
        Me.WicDateTimePickerStartDate.SuppressValidation = False
        Me.WicDateTimePickerStartDate.TabIndex = 0
        Me.WicDateTimePickerStartDate.UseUTC = False
        Me.WicDateTimePickerStartDate.UsingShortDate = False
        Me.WicDateTimePickerStartDate.Value = New Date(2008, 5, 21, 8, 46, 0, 0)
        '
        'WicDateTimePickerEndDate
        '
        Me.WicDateTimePickerEndDate.CalendarForeColor = System.Drawing.Color.Empty
        Me.WicDateTimePickerEndDate.CalendarMonthBackground = System.Drawing.Color.Empty
        Me.WicDateTimePickerEndDate.CanBeNull = False
        Me.WicDateTimePickerEndDate.CustomFormat = "MM/dd/yyyy"
        Me.WicDateTimePickerEndDate.IncompleteDate = False
        Me.WicDateTimePickerEndDate.Location = New System.Drawing.Point(156, 71)
        Me.WicDateTimePickerEndDate.Name = "WicDateTimePickerEndDate"
        Me.WicDateTimePickerEndDate.ReadOnly = False
        Me.WicDateTimePickerEndDate.Size = New System.Drawing.Size(100, 20)
        Me.WicDateTimePickerEndDate.SuppressValidation = False
        Me.WicDateTimePickerEndDate.TabIndex = 1
        Me.WicDateTimePickerEndDate.UseUTC = False
        Me.WicDateTimePickerEndDate.UsingShortDate = False
        Me.WicDateTimePickerEndDate.Value = New Date(2008, 5, 21, 8, 46, 0, 0)
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(102, 122)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'PrintDocument
        '
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'CarePlanFamilyPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 206)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblEndDate)
        Me.Controls.Add(Me.WicDateTimePickerEndDate)
        Me.Controls.Add(Me.lblStartDate)
        Me.Controls.Add(Me.WicDateTimePickerStartDate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Education_and_Care_Panels/Care_Plan_Print_Pop-Up_Window" & _
                ".htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "CarePlanFamilyPrint"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Text = "Visit Summary Print"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.WicDateTimePickerStartDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedDate, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.lblStartDate, 0)
        Me.Controls.SetChildIndex(Me.WicDateTimePickerEndDate, 0)
        Me.Controls.SetChildIndex(Me.lblEndDate, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents WicDateTimePickerStartDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents WicDateTimePickerEndDate As TALMEBEX.Infrastructure.Control.WICDateTimePicker
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents extPopup As TALMEBEX.Infrastructure.Control.WICExtender
End Class
