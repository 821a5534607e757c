Imports System.Globalization
Imports System.IO
Imports TALMEBEX.ClinicServer.Reports
Imports TALMEBEX.PopUpModule

Namespace Jobs.Prints

    ''' <summary>
    ''' The care plan prints as the shell starts them over the sample family, whose dates a run
    ''' moves to today: Elena (member 0) has care plans today and 114 days ago, Camila (member 2)
    ''' 177 and 23 days ago, the family today and 114 days ago. Each test records the report
    ''' server's requests in a log of its own.
    ''' </summary>
    Public Class CarePlanPrintJobTests
        Implements IDisposable

        Private Const FamilyHeader As String = "@rightHeader=Family ID: 301001, Parent/Guardian: Elena Maria Reyes"

        Private ReadOnly _savedLog As String = Environment.GetEnvironmentVariable(UIOutputService.LogVariable)
        Private ReadOnly _log As String = Path.Combine(Path.GetTempPath(), "talmebex-reports-" & Guid.NewGuid().ToString("N") & ".log")

        Public Sub New()
            Environment.SetEnvironmentVariable(UIOutputService.LogVariable, _log)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Environment.SetEnvironmentVariable(UIOutputService.LogVariable, _savedLog)
            File.Delete(_log)
        End Sub

        <Fact>
        Public Sub OkPrintsTheParticipantsCarePlansOfTheRangeTyped()
            Dim run As New ProgramRun(0)
            Dialogs.Expect(Of CarePlanPrint)( _
                Sub(view)
                    Assert.Equal(Shown(0), Dialogs.Find(Of Control)(view, "WicDateTimePickerStartDate").Text)
                    Assert.Equal(Shown(0), Dialogs.Find(Of Control)(view, "WicDateTimePickerEndDate").Text)
                    Dialogs.TypeText(view, "WicDateTimePickerStartDate", Shown(-120))
                    Dialogs.TypeText(view, "WicDateTimePickerEndDate", Shown(-100))
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish("CarePlanPrintPopup")

            Assert.Equal({"29", "@partID=5a000000-0000-0000-0000-000000000001", "@startDate=" & Shown(-120), "@endDate=" & Shown(-100), _
                          "@leftHeader=Participant: Elena Maria Reyes (ID 3010001)", FamilyHeader}, Requests().Single())
        End Sub

        <Fact>
        Public Sub OkPrintsTheFamilyCarePlansOfTheRangeTyped()
            Dim run As New ProgramRun(2)
            Dialogs.Expect(Of CarePlanFamilyPrint)( _
                Sub(view)
                    Dialogs.TypeText(view, "WicDateTimePickerStartDate", Shown(-120))
                    Dialogs.TypeText(view, "WicDateTimePickerEndDate", Shown(-100))
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish("CareFamilyPlanPrintPopup")

            Assert.Equal({"30", "@partID=5a000000-0000-0000-0000-000000000004", "@startDate=" & Shown(-120), "@endDate=" & Shown(-100), _
                          "@leftHeader=Participant: Camila Reyes (ID 3010004)", FamilyHeader}, Requests().Single())
        End Sub

        ''' <summary>
        ''' A start after the end, then a range holding a family care plan but none of Camila's:
        ''' the participant print counts her own plans only, keeps the dialog open and prints
        ''' nothing; Cancel closes it.
        ''' </summary>
        <Fact>
        Public Sub TheParticipantPrintRefusesABackwardRangeAndOneWithoutHerCarePlans()
            Dim run As New ProgramRun(2)
            Dialogs.Expect(Of CarePlanPrint)(Sub(view) RefuseThenCancel(view, -120, -100))
            run.Publish("CarePlanPrintPopup")
            Assert.Empty(Requests())
        End Sub

        ''' <summary>
        ''' The same for the family print, over a range holding one of Camila's care plans but no
        ''' family care plan.
        ''' </summary>
        <Fact>
        Public Sub TheFamilyPrintRefusesABackwardRangeAndOneWithoutFamilyCarePlans()
            Dim run As New ProgramRun(2)
            Dialogs.Expect(Of CarePlanFamilyPrint)(Sub(view) RefuseThenCancel(view, -180, -170))
            run.Publish("CareFamilyPlanPrintPopup")
            Assert.Empty(Requests())
        End Sub

        Private Shared Sub RefuseThenCancel(ByVal view As Control, ByVal fromDay As Integer, ByVal toDay As Integer)
            Dialogs.TypeText(view, "WicDateTimePickerStartDate", Shown(1))
            Assert.Equal("9097 End Date cannot be before Start Date.", Dialogs.Status(view))
            Dialogs.TypeText(view, "WicDateTimePickerStartDate", Shown(fromDay))
            Dialogs.TypeText(view, "WicDateTimePickerEndDate", Shown(toDay))
            Dialogs.Click(view, "btnOK")
            Assert.Equal("9032 No records were found.", Dialogs.Status(view))
            Assert.False(view.IsDisposed)
            Dialogs.Click(view, "btnCancel")
        End Sub

        ''' <summary>
        ''' Today moved by days, as the pickers show it and the report takes it.
        ''' </summary>
        Private Shared Function Shown(ByVal days As Integer) As String
            Return Date.Today.AddDays(days).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The requests recorded, each without its time: the report number and the parameters.
        ''' </summary>
        Private Function Requests() As String()()
            If Not File.Exists(_log) Then
                Return New String()() {}
            End If
            Return File.ReadAllLines(_log).Select(Function(line) line.Split(ControlChars.Tab).Skip(1).ToArray()).ToArray()
        End Function

    End Class

End Namespace
