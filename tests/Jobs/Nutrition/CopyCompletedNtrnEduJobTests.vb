Imports TALMEBEX.PopUpModule

Namespace Jobs.Nutrition

    ''' <summary>
    ''' The copy runs through the CopyCompletedNtrnEdu topic, and the result is read from the new
    ''' current educations of each participant and the NutritionCopy state.
    ''' </summary>
    Public Class CopyCompletedNtrnEduJobTests

        ''' <summary>
        ''' Elena's current education (points 111 family, 211 breastfeeding, 512 prenatal, 711
        ''' anemia; pamphlets 021 breastfeeding, 071 anemia) copied to her infant nephew and her
        ''' breastfeeding sister: each gets what its category is taught, and the skipped points
        ''' are reported. Her earlier educations, not current, are not copied.
        ''' </summary>
        <Fact>
        Public Sub CopiesWhatAppliesToEachTickedParticipant()
            Dim run As New ProgramRun(0)
            Dim rows As String = Nothing
            Dialogs.Expect(Of CopyCompletedNtrnEdu)( _
                Sub(view)
                    Dim grid As DataGridView = Dialogs.Find(Of DataGridView)(view, "grdNutritionEducation")
                    ' Column 2 holds the category, and the member being copied from is not among
                    ' the rows.
                    rows = Shown(grid, 2)
                    ' Rows 1 and 2 are ticked and row 0 is left alone, so that participant must
                    ' get nothing.
                    ClickCheckBox(grid, 1)
                    ClickCheckBox(grid, 2)
                    Press(view, "btnOK")
                End Sub)
            run.Publish("CopyCompletedNtrnEdu")
            Assert.Equal("Camila Reyes Child, Daniel Reyes Infant, Lucia Ines Reyes Breastfeeding", rows)
            Assert.Equal("111/", Added(Participant(run, "Daniel")))
            Assert.Equal("111,211,711/021,071", Added(Participant(run, "Lucia")))
            Assert.Equal("", Added(Participant(run, "Camila")))
            ' The state is read after the copy; it is False here, where points were skipped.
            Assert.False(CBool(run.Root.State("NutritionCopy")))
        End Sub

        <Fact>
        Public Sub NothingTickedIsACompleteCopyAndCancelChangesNothing()
            Dim run As New ProgramRun(0)
            Dialogs.Expect(Of CopyCompletedNtrnEdu)(Sub(view) Press(view, "btnOK"))
            run.Publish("CopyCompletedNtrnEdu")
            ' With no row ticked nothing is skipped, and the state reads True.
            Assert.True(CBool(run.Root.State("NutritionCopy")))

            Dim cancelled As New ProgramRun(0)
            Dialogs.Expect(Of CopyCompletedNtrnEdu)( _
                Sub(view)
                    ' A row is ticked and then the dialog is cancelled, so the tick alone must
                    ' neither copy anything nor set the state.
                    ClickCheckBox(Dialogs.Find(Of DataGridView)(view, "grdNutritionEducation"), 0)
                    Press(view, "btnCancel")
                End Sub)
            cancelled.Publish("CopyCompletedNtrnEdu")
            ' Null rather than False: cancelling leaves the state unset.
            Assert.Null(cancelled.Root.State("NutritionCopy"))
            Assert.All(cancelled.Data.BenefitFamily.CurrentParticipants, Sub(p) Assert.Equal("", Added(p)))
        End Sub

    End Class

End Namespace
