Imports System.Globalization
Imports Newtonsoft.Json
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.PopUpModule
Imports TALMEBEX.Shell

Namespace Jobs.Hie

    ''' <summary>
    ''' "Show HIE Data" as the shell starts it over the sample family, with the HIE stand-in's
    ''' records (dated relative to today): each HIE type reviewed, records accepted and OK, then the
    ''' participant read from the family the program writes back.
    ''' </summary>
    Public Class HIEDataDisplayJobTests

        ''' <summary>
        ''' With BWANTHRO_PART, an accepted anthro record becomes the current new measurement, while
        ''' accepted blood work is added to the list as an existing entry.
        ''' </summary>
        <Fact>
        Public Sub ParticipantAnthroBecomesTheNewMeasurementAndBloodworkIsAppended()
            ' The dialog handler is registered before Publish, because Publish is what opens the
            ' dialog; member 0 is current for the run.
            Dim run As New ProgramRun(0)
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    Assert.Equal(5, Records(view).Count)
                    Choose(Of HIEAnthro)(view, "Weight: 153.8 lb", "rdoAccept")
                    Choose(Of HIEBloodWork)(view, "Hemoglobin: 10.8 g/dL", "rdoAccept")
                    Dialogs.Click(view, "btnOK")
                End Sub)
            ' The second argument picks the HIE type the dialog reviews.
            run.Publish("Show HIE Data", "BWANTHRO_PART")

            ' Written reads the family back from the saved JSON, so the asserts check what would
            ' be saved, not only the objects in memory.
            Dim elena As cParticipant = Written(run, 0)
            Assert.True(elena.CurrentAnthro.IsNew)
            Assert.Equal(153.8D, elena.CurrentAnthro.WeightLBS)
            ' Compared by date only, 14 days before today, so the time of day in the record
            ' doesn't matter.
            Assert.Equal(Date.Today.AddDays(-14), elena.CurrentAnthro.CollectedDt.Value.Date)
            Dim taken As cBloodWork = elena.cBloodWorkList.Last()
            ' Appended blood work is not new but is marked as taken in; the hematocrit of 32.6
            ' comes from the same record as the chosen hemoglobin.
            Assert.Equal({False, True}, {taken.IsNew, taken.BloodWorkTakenIn})
            Assert.Equal({10.8D, 32.6D}, {taken.Hemoglobin.Value, taken.Hematocrit.Value})
            Assert.Equal(Date.Today.AddDays(-30), taken.CollectionDt.Value.Date)
            ' The appended entry is the last of 3 in the list.
            Assert.Equal(3, elena.cBloodWorkList.Count)
        End Sub

        <Fact>
        Public Sub HealthBloodworkBecomesTheNewBloodworkAndAnthroIsAppended()
            ' With BWANTHRO_HPART the roles swap: blood work becomes the current new record and
            ' the anthro is appended.
            Dim run As New ProgramRun(3)
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    Assert.Equal(3, Records(view).Count)
                    Choose(Of HIEBloodWork)(view, "Hemoglobin: 12.6 g/dL", "rdoAccept")
                    Choose(Of HIEAnthro)(view, "Weight: 152.1 lb", "rdoAccept")
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish("Show HIE Data", "BWANTHRO_HPART")

            Dim lucia As cParticipant = Written(run, 3)
            Dim current As cBloodWork = lucia.CurrentBloodWork
            Assert.Equal({True, True}, {current.IsNew, current.BloodWorkTakenIn})
            Assert.Equal({12.6D, 37.8D}, {current.Hemoglobin.Value, current.Hematocrit.Value})
            Assert.Equal(Date.Today.AddDays(-70), current.CollectionDt.Value.Date)
            Dim taken As cAnthro = lucia.cAnthroList.Last()
            ' The appended anthro is neither new nor a birth measure.
            Assert.Equal({False, False}, {taken.IsNew, taken.BirthMeasureIn})
            Assert.Equal(152.1D, taken.WeightLBS)
            Assert.Equal(Date.Today.AddDays(-20), taken.CollectedDt.Value.Date)
        End Sub

        <Fact>
        Public Sub PregnancyTakesTheExpectedDeliveryDate()
            Dim run As New ProgramRun(0)
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    ' The pregnancy whose expected delivery is past is not shown.
                    Assert.Equal(2, Records(view).Count)
                    ' Shown(118) gives today plus 118 days as MM/dd/yyyy, the form the record
                    ' displays.
                    Choose(Of HIEPregnancy)(view, "Expected delivery: " & Shown(118), "rdoAccept")
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish("Show HIE Data", "PROGNANCY")

            ' The accepted expected delivery date lands on the latest pregnancy record.
            Assert.Equal(Date.Today.AddDays(118), Written(run, 0).LatestPregnancyRecord.ExpectedDeliveryDt.Value.Date)
        End Sub

        <Fact>
        Public Sub InfantInterviewTakesTheDTaPWithTheExchangeAsProvider()
            Dim run As New ProgramRun(1)
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    Assert.Equal(2, Records(view).Count)
                    Choose(Of HIEInterview)(view, "DTaP doses: 0", "rdoAccept")
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish("Show HIE Data", "INTPARENT")

            ' Accepting sets the DTaP dose count and names the exchange as provider, even when the
            ' count is 0.
            Dim interview As cInterviewInfant = Written(run, 1).CurrentInterviewInfant
            Assert.Equal(0, interview.DtaPNr)
            Assert.Equal("Health Information Exchange", interview.HealthCareProvider)
        End Sub

        <Fact>
        Public Sub ChildInterviewTakesTheDTaPWithTheExchangeAsProvider()
            Dim run As New ProgramRun(2)
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    Assert.Equal(3, Records(view).Count)
                    Choose(Of HIEInterview)(view, "DTaP doses: 3", "rdoAccept")
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish("Show HIE Data", "INTCHILD")

            ' INTCHILD fills the current child interview the same way, here with 3 doses.
            Dim interview As cInterviewChild = Written(run, 2).CurrentInterviewChild
            Assert.Equal(3, interview.DtaPNr)
            Assert.Equal("Health Information Exchange", interview.HealthCareProvider)
        End Sub

        <Fact>
        Public Sub PrescriptionFillsTheNewMedicalDocumentation()
            Dim run As New ProgramRun(1)
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    Assert.Equal(1, Records(view).Count)
                    Choose(Of HIEMedDocumentation)(view, "Diagnosis: Gastroesophageal reflux", "rdoAccept")
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish("Show HIE Data", "RX")

            ' Single fails unless exactly one documentation entry was written.
            Dim doc As cMedicalDocumentation = Written(run, 1).cMedicalDocumentationList.Single()
            Assert.True(doc.IsNew)
            ' The renewal date is 170 days ahead and is stored both as a date-time and as a date
            ' only.
            Assert.Equal(Date.Today.AddDays(170), doc.SpclForRenewDt.Value.Date)
            Assert.Equal(Date.Today.AddDays(170), doc.SpclForRenewDtDate.Value)
            Assert.Equal({"Laura Chen, MD", "Valley Pediatrics", "Gastroesophageal reflux"}, {doc.ApprovedByNm, doc.PrescribingAuthNm, doc.MedicalDiagnosis})
            Assert.StartsWith("Enfamil A.R.", doc.MedicalDetail)
        End Sub

        ''' <summary>
        ''' Birth measures chosen under the participant type fill the new measurement; a later
        ''' measurement chosen with them is appended.
        ''' </summary>
        <Fact>
        Public Sub BirthMeasuresTakeTheNewMeasurementBeforeALaterOne()
            ' The later measurement is accepted first and the birth measure second, yet the birth
            ' measure still becomes the current new one.
            Dim run As New ProgramRun(2)
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    Choose(Of HIEAnthro)(view, "Weight: 29.4 lb", "rdoAccept")
                    Choose(Of HIEAnthro)(view, "Weight: 8.1 lb", "rdoAccept")
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish("Show HIE Data", "BWANTHRO_PART")

            Dim camila As cParticipant = Written(run, 2)
            Assert.Equal({True, True}, {camila.CurrentAnthro.IsNew, camila.CurrentAnthro.BirthMeasureIn})
            ' Worked values of the birth measure: 8.1 lb, 20.5 in of height and 14 in of head
            ' circumference, collected 900 days ago.
            Assert.Equal({8.1D, 20.5D, 14D}, {camila.CurrentAnthro.WeightLBS.Value, camila.CurrentAnthro.HeightInches.Value, camila.CurrentAnthro.CircumferenceInches.Value})
            Assert.Equal(Date.Today.AddDays(-900), camila.CurrentAnthro.CollectedDt.Value.Date)
            ' Single fails if the 29.4 lb measurement was appended more than once or not at all.
            Dim later As cAnthro = camila.cAnthroList.Single(Function(a) Not a.IsNew AndAlso a.WeightLBS = 29.4D)
            Assert.Equal(Date.Today.AddDays(-25), later.CollectedDt.Value.Date)
        End Sub

        ''' <summary>
        ''' Camila's blood work from the exchange, taken as the new blood work (HPART) or appended
        ''' (PART): a lead result counts within a year of collection and is high from 5 up.
        ''' </summary>
        <Theory>
        <InlineData("BWANTHRO_HPART", 420, Nothing, Nothing, Nothing)>
        <InlineData("BWANTHRO_HPART", 200, "3.2", "YES", Nothing)>
        <InlineData("BWANTHRO_HPART", 21, "6.2", "YES", "YES")>
        <InlineData("BWANTHRO_PART", 420, Nothing, Nothing, Nothing)>
        <InlineData("BWANTHRO_PART", 200, "3.2", "YES", Nothing)>
        <InlineData("BWANTHRO_PART", 21, "6.2", "YES", "YES")>
        Public Sub LeadCountsForOneYearAndIsHighFromFive(ByVal hieType As String, ByVal daysAgo As Integer, ByVal level As String, ByVal testedCd As String, ByVal highCd As String)
            ' Worked rows: collected 420 days ago is past a year, so no lead level and no codes;
            ' 200 days ago, 3.2 counts as tested but not high; 21 days ago, 6.2 is tested and
            ' high, being 5 or more.
            Dim run As New ProgramRun(2)
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    ' The record is picked by its shown collection date, daysAgo days before
                    ' today.
                    Choose(Of HIEBloodWork)(view, "Date: " & Shown(-daysAgo), "rdoAccept")
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish("Show HIE Data", hieType)

            ' Found by collection date because with PART the entry is appended rather than being
            ' the current record.
            Dim taken As cBloodWork = Written(run, 2).cBloodWorkList.Single(Function(b) b.CollectionDt.HasValue AndAlso b.CollectionDt.Value.Date = Date.Today.AddDays(-daysAgo))
            ' IsNew is True only for HPART.
            Assert.Equal(hieType = "BWANTHRO_HPART", taken.IsNew)
            ' Attribute arguments cannot be Decimal, so the level comes in as invariant-culture
            ' text and is parsed; Nothing means no level is expected.
            Assert.Equal(If(level Is Nothing, Nothing, CType(Decimal.Parse(level, CultureInfo.InvariantCulture), Decimal?)), taken.LeadLevel)
            Assert.Equal({testedCd, highCd}, {taken.LeadTestinLastYearCd, taken.LeadLevelHighCd})
        End Sub

        ''' <summary>
        ''' Rejecting an accepted prescription drops it, so the one accepted after it is taken.
        ''' </summary>
        <Fact>
        Public Sub RejectRemovesAChoice()
            Dim run As New ProgramRun(2)
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    ' Two prescriptions are accepted and the first is then rejected; Single below
                    ' shows the rejected one was not written.
                    Choose(Of HIEMedDocumentation)(view, "Diagnosis: Cow's milk protein allergy", "rdoAccept")
                    Choose(Of HIEMedDocumentation)(view, "Diagnosis: Failure to thrive", "rdoAccept")
                    Choose(Of HIEMedDocumentation)(view, "Diagnosis: Cow's milk protein allergy", "rdoReject")
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish("Show HIE Data", "RX")

            Dim doc As cMedicalDocumentation = Written(run, 2).cMedicalDocumentationList.Single()
            Assert.Equal("Failure to thrive", doc.MedicalDiagnosis)
            ' Renewal date 220 days in the past, from the prescription that remains.
            Assert.Equal(Date.Today.AddDays(-220), doc.SpclForRenewDt.Value.Date)
        End Sub

        <Fact>
        Public Sub CancelChangesNothing()
            Dim run As New ProgramRun(0)
            Dim opened As String = Nothing
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    ' The baseline is saved once the dialog is open, so accepting two records and
                    ' then cancelling must leave the saved JSON identical to it.
                    opened = Program.SaveFamily(run.Root)
                    Choose(Of HIEAnthro)(view, "Weight: 153.8 lb", "rdoAccept")
                    Choose(Of HIEBloodWork)(view, "Hemoglobin: 10.8 g/dL", "rdoAccept")
                    Dialogs.Click(view, "btnCancel")
                End Sub)
            run.Publish("Show HIE Data", "BWANTHRO_PART")

            Assert.Equal(opened, Program.SaveFamily(run.Root))
        End Sub

        ''' <summary>
        ''' Lucia's only pregnancy from the exchange is past its expected delivery.
        ''' </summary>
        <Fact>
        Public Sub NoRecordToShowSaysSoAndDisablesOK()
            ' Member 3 has nothing to show for PROGNANCY, so the no-record label is visible, OK is
            ' disabled and Cancel is the way out.
            Dim run As New ProgramRun(3)
            Dialogs.Expect(Of HIEDataDisplay)( _
                Sub(view)
                    Assert.Empty(Records(view))
                    Assert.True(Dialogs.Find(Of Label)(view, "lblNoRecord").Visible)
                    Assert.False(Dialogs.Find(Of Button)(view, "btnOK").Enabled)
                    Dialogs.Click(view, "btnCancel")
                End Sub)
            run.Publish("Show HIE Data", "PROGNANCY")
        End Sub

#Region " Helpers "

        ''' <summary>
        ''' The HIE record controls the dialog shows.
        ''' </summary>
        Private Shared Function Records(ByVal view As Control) As List(Of Control)
            ' Counts only visible UserControls placed directly in pnlDisplay; hidden record
            ' controls are left out.
            Return Dialogs.Find(Of Control)(view, "pnlDisplay").Controls.OfType(Of UserControl)().Where(Function(c) c.Visible).Cast(Of Control)().ToList()
        End Function

        ''' <summary>
        ''' Clicks Accept or Reject (radio) on the shown record of type T that shows text.
        ''' </summary>
        Private Shared Sub Choose(Of T As Control)(ByVal view As Control, ByVal text As String, ByVal radio As String)
            ' Matches a record of type T that has a field in pnlFields whose text contains the
            ' given text; Single throws on no match or several, so each text must pick out one
            ' record of that type.
            Dim record As Control = Records(view).OfType(Of T)().Single(Function(c) c.Controls.Find("pnlFields", True)(0).Controls.Cast(Of Control)().Any(Function(f) f.Text.Contains(text)))
            ' PerformClick checks the named radio button; rdoReject on a record that was accepted
            ' before drops that choice.
            Dialogs.Find(Of RadioButton)(record, radio).PerformClick()
        End Sub

        ''' <summary>
        ''' The participant of member number member in the family as the program writes it back.
        ''' </summary>
        Private Shared Function Written(ByVal run As ProgramRun, ByVal member As Integer) As cParticipant
            ' Goes through the JSON that Program.SaveFamily writes and reads it back with
            ' Json.NET; member indexes follow the family's member list, and the first participant
            ' is returned.
            Dim family As cBenefitFamilyDatasetEntity = JsonConvert.DeserializeObject(Of cBenefitFamilyDatasetEntity)(Program.SaveFamily(run.Root))
            Return family.BenefitFamily.cFamilyMemberList(member).cParticipantList(0)
        End Function

        Private Shared Function Shown(ByVal days As Integer) As String
            ' The invariant culture keeps "/" as the date separator on any machine; for example
            ' -14 gives today minus 14 days in MM/dd/yyyy.
            Return Date.Today.AddDays(days).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
        End Function

#End Region

    End Class

End Namespace
