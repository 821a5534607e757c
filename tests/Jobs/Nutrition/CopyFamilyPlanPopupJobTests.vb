Imports TALMEBEX.PopUpModule

Namespace Jobs.Nutrition

    Public Class CopyFamilyPlanPopupJobTests

        ''' <summary>
        ''' Every current participant starts ticked, the first row too; the user unticks Daniel.
        ''' Each participant left ticked gets one education of the "Family Care Plan" topic: the
        ''' points of both its subtopics, 111, 112, 113 and 121, and pamphlets 011, 012, and no more
        ''' than that. Lucia, now not breastfeeding, is not taught the topic: hers comes last and
        ''' stays empty.
        ''' </summary>
        <Fact>
        Public Sub GivesEachTickedParticipantTheFamilyCarePlanEducation()
            Dim run As New ProgramRun(0)
            Participant(run, "Lucia").CurrentParticipantType.ParticipantTypeCD = "N"
            Dim rows As String = Nothing
            Dialogs.Expect(Of CopyCompletedFamilyNtrnEdu)( _
                Sub(view)
                    Dim grid As DataGridView = Dialogs.Find(Of DataGridView)(view, "grdParticipants")
                    rows = Shown(grid, 2)
                    ClickCheckBox(grid, 1)
                    Press(view, "btnOK")
                End Sub)
            run.Publish("CopyFamilyPlanPopup")
            Assert.Equal("Elena Maria Reyes Pregnant, Daniel Reyes Infant, Camila Reyes Child, Lucia Ines Reyes Not Breastfeeding", rows)
            Assert.Equal("", Added(Participant(run, "Daniel")))
            For Each name As String In {"Elena", "Camila"}
                Assert.Equal("111,112,113,121/011,012", Added(Participant(run, name)))
            Next
            Assert.Equal("/", Added(Participant(run, "Lucia")))
        End Sub

    End Class

End Namespace
