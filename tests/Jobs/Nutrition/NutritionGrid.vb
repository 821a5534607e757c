Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Namespace Jobs.Nutrition

    ''' <summary>
    ''' What the user does on the copy dialogs' participant grids, and what a copy added.
    ''' </summary>
    Friend Module NutritionGrid

        ''' <summary>
        ''' Clicks the check box of the row, as the user does.
        ''' </summary>
        Public Sub ClickCheckBox(ByVal grid As DataGridView, ByVal row As Integer)
            grid.Focus()
            grid.CurrentCell = grid.Rows(row).Cells(0)
            Dialogs.Raise(grid, "OnCellContentClick", New DataGridViewCellEventArgs(0, row))
        End Sub

        ''' <summary>
        ''' Clicks the button after moving to it, so the grid ends its edit as it does when the user
        ''' leaves it.
        ''' </summary>
        Public Sub Press(ByVal view As Control, ByVal button As String)
            Dialogs.Find(Of Button)(view, button).Focus()
            Dialogs.Click(view, button)
        End Sub

        ''' <summary>
        ''' The rows as shown: name and category.
        ''' </summary>
        Public Function Shown(ByVal grid As DataGridView, ByVal categoryColumn As Integer) As String
            Return String.Join(", ", grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).FormattedValue) & " " & CStr(r.Cells(categoryColumn).FormattedValue)))
        End Function

        ''' <summary>
        ''' The new completed educations of the participant, each as its counseling points and
        ''' pamphlets (the last three digits of their catalogue IDs), for example "111,211/021".
        ''' </summary>
        Public Function Added(ByVal part As cParticipant) As String
            Return String.Join(" ", part.cCompletedNtrEdList.Where(Function(e) e.IsNew AndAlso e.Current).Select( _
                Function(e) String.Join(",", e.cParticipantCounselingPointList.Select(Function(p) p.NECP_ID.ToString().Substring(33))) & "/" & _
                            String.Join(",", e.cParticipantPamphletList.Select(Function(p) p.NEP_ID.ToString().Substring(33)))))
        End Function

        Public Function Participant(ByVal run As ProgramRun, ByVal firstName As String) As cParticipant
            Return run.Data.BenefitFamily.CurrentParticipants.First(Function(p) p.FullNameFirstNameFirst.StartsWith(firstName))
        End Function

    End Module

End Namespace
