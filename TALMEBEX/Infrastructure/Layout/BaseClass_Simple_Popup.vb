Namespace Infrastructure.Layout

    ''' <summary>
    ''' The form every pop-up view inherits: a status bar at the bottom for messages, and the
    ''' labels that show who last changed the record and when.
    ''' </summary>
    Public Class BaseClass_Simple_Popup
        Inherits Form

        ''' <summary>
        ''' Protected Friend WithEvents lets each derived pop-up set these controls' text and handle
        ''' their events directly.
        ''' </summary>
        Protected Friend WithEvents barBaseStatus As StatusStrip
        Protected Friend WithEvents lblBaseStatus As ToolStripStatusLabel
        Protected Friend WithEvents lblModifiedUser As Label
        Protected Friend WithEvents lblModifiedDate As Label

        ''' <summary>
        ''' The controls are built in code; SuspendLayout and ResumeLayout(False) hold back layout
        ''' while they are set up, and PerformLayout then lays them out once.
        ''' </summary>
        Public Sub New()
            Me.barBaseStatus = New StatusStrip
            Me.lblBaseStatus = New ToolStripStatusLabel
            Me.lblModifiedUser = New Label
            Me.lblModifiedDate = New Label
            Me.SuspendLayout()
            ' Spring makes the one status label take all the width of the bar, so a message starts
            ' at the left edge and can run across it.
            Me.lblBaseStatus.Spring = True
            Me.lblBaseStatus.TextAlign = ContentAlignment.MiddleLeft
            Me.barBaseStatus.Items.Add(Me.lblBaseStatus)
            Me.barBaseStatus.SizingGrip = False
            ' The minimum height keeps the bar visible even while it holds no message.
            Me.barBaseStatus.MinimumSize = New Size(0, 22)
            Me.barBaseStatus.Dock = DockStyle.Bottom
            Me.barBaseStatus.Name = "barBaseStatus"
            Me.lblModifiedUser.AutoSize = True
            ' The labels get no position here; anchored to the bottom and left, they keep their
            ' distance to the bottom edge wherever a derived form places them and however it is
            ' resized.
            Me.lblModifiedUser.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            Me.lblModifiedDate.AutoSize = True
            Me.lblModifiedDate.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
            Me.Controls.Add(Me.lblModifiedUser)
            Me.Controls.Add(Me.lblModifiedDate)
            Me.Controls.Add(Me.barBaseStatus)
            ' The form draws no border or title bar of its own.
            Me.FormBorderStyle = FormBorderStyle.None
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Sub

    End Class

End Namespace
