Imports System.Text.RegularExpressions
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule

Namespace Jobs.Nutrition

    ''' <summary>
    ''' The copy runs through the CopyNutritionGoals topic; each new plan's goals, modifier and
    ''' summary texts are checked against the source plan and each participant's own records.
    ''' </summary>
    Public Class CopyNutritionGoalsJobTests

        ''' <summary>
        ''' Elena's newest care plan copied, at participant level, to the others, all ticked at
        ''' the start: each gets a new plan, last changed by the signed-on staff member, with her
        ''' goals and the subjective, objective and assessment texts of its own records (previous
        ''' goals and interview; measurements, blood work, percentiles, postpartum time; assessed
        ''' risks).
        ''' </summary>
        <Fact>
        Public Sub GivesEachTickedParticipantAPlanWithTheGoalsAndItsOwnSummaries()
            Dim run As New ProgramRun(0)
            Dim rows As String = Nothing
            Dialogs.Expect(Of CopyNutritionEducationGoals)( _
                Sub(view)
                    Dim grid As DataGridView = Dialogs.Find(Of DataGridView)(view, "grdParticipants")
                    ' Column 3 must be visible at participant level, since it is the column read
                    ' as the category below.
                    Assert.True(grid.Columns(3).Visible)
                    rows = Shown(grid, 3)
                    Press(view, "btnOK")
                End Sub)
            run.Publish("CopyNutritionGoals")
            Assert.Equal("Camila Reyes No, Daniel Reyes Yes, Lucia Ines Reyes No", rows)
            ' The source is the last plan in the list, and the next line checks that the source
            ' member gained no new plan.
            Dim source As cParticipantCarePlan = Participant(run, "Elena").cParticipantCarePlanList.Last()
            Assert.False(Participant(run, "Elena").cParticipantCarePlanList.Any(Function(p) p.IsNew))
            ' This is the signed-on staff ID from the login service, which every new plan must
            ' carry as its modifier.
            Dim user As Guid = run.Root.Services.Get(Of TALMEBEX.LoginController.Interface.Services.ILoginService)(True).GetStfpID
            Dim made As New List(Of String)
            For Each name As String In {"Camila", "Daniel", "Lucia"}
                ' Single fails unless exactly one new plan was added for this participant.
                Dim plan As cParticipantCarePlan = Participant(run, name).cParticipantCarePlanList.Single(Function(p) p.IsNew)
                Assert.Equal({source.Goal1, source.Goal2, source.Goal3}, {plan.Goal1, plan.Goal2, plan.Goal3})
                Assert.Equal(user, plan.ModifyStfpID)
                ' Each section's lines already end in "|" after Stable, so joining the three
                ' sections with "|" leaves "||" between them, as the expected texts show.
                made.Add(Stable(plan.SSystemSupplied) & "|" & Stable(plan.OSystemSupplied) & "|" & Stable(plan.ASystemSupplied))
            Next
            ' Dates show as D and age lines are gone, so the expected texts stay the same whatever
            ' day the test runs.
            Assert.Equal("D Previous Goals: Offer snacks at set times only|Serve vegetables with every dinner|" & _
                         "Allergic to cow's milk protein; drinks a soy beverage|Teeth brushed twice a day; first dental visit done|" & _
                         "Plays outside every afternoon|Picky with vegetables|Grazes on crackers between meals|Stays with her grandfather on weekdays||" & _
                         "Hct: 36.0 Recorded On: D|Hgb: 12.1 Recorded On: D|Height: 36 inches Measurement Date: D|Weight: 28 1/4 Lbs Measurement Date: D|" & _
                         "BMI for Age percentile: 61.2 Percentile|Weight for Age percentile: 48.5 Percentile|Stature for Age Percentile: 35.0 Percentile||" & _
                         "425 - Inappropriate Nutrition Practices for Children: Grazes on snacks through the day|", made(0))
            Assert.Equal("D Previous Goals: Breastfeed on demand at least 8 times a day|Keep Daniel upright for 30 minutes after feedings|" & _
                         "Breastfed 8 to 10 times a day|Two bottles of formula at night|Born at 34 weeks; spits up after most feedings|" & _
                         "Gums wiped after feedings|Sleeps on his back in his own crib||" & _
                         "Breastfeeding Status: Mostly breastfeeding|Length: 21 1/4 inches Measurement Date: D|Weight: 9 13/16 lbs/Oz Measurement Date: D|" & _
                         "Head Circumference: 30.5 Percentile|Weight for Length Percentile: 35.2 Percentile|Weight for Age Percentile:18.4 Percentile|" & _
                         "Length for Age Percentile: 22.7 Percentile||" & _
                         "342 - Gastrointestinal Disorders: Gastroesophageal reflux disease|702 - Breastfeeding Infant of Woman at Nutritional Risk|", made(1))
            Assert.Equal("D Previous Goals: Eat breakfast every day|Store pumped milk in the refrigerator at work|" & _
                         "Breastfeeding is going well|Pumps at work twice a day|Delivered at 34 weeks by C-section|Skips breakfast on work days|" & _
                         "Works part time at a bakery|Her sister helps with the baby||" & _
                         "Participant Category: B|Hct: 37.8 Recorded On: D|Hgb: 12.6 Recorded On: D|Weight: 152 lbs Measurement Date: D|Months postpartum: 3||" & _
                         "601 - Breastfeeding Mother of Infant at Nutritional Risk: Infant born at 34 weeks with reflux|", made(2))
        End Sub

        ''' <summary>
        ''' The texts without what moves with the day the test runs (dates, ages), their lines
        ''' each ending in "|".
        ''' </summary>
        Private Shared Function Stable(ByVal text As String) As String
            ' Any date written as two digits, slash, two digits, slash, four digits becomes D.
            text = Regex.Replace(text, "\d{2}/\d{2}/\d{4}", "D")
            ' With (?m), ^ matches at every line start, so each whole "Age:" or "Adjusted
            ' Gestational Age:" line is removed together with its CrLf; every remaining CrLf then
            ' becomes "|".
            Return Regex.Replace(text, "(?m)^(Adjusted Gestational )?Age: [^\r\n]*\r\n", "").Replace(vbCrLf, "|")
        End Function

    End Class

End Namespace
