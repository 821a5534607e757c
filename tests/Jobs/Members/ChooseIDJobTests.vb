Imports TALMEBEX.PopUpModule

Namespace Jobs.Members

    ''' <summary>
    ''' Each test opens the same chooser twice on one run, first picking a row and then cancelling,
    ''' so the second listing can be compared with the first.
    ''' </summary>
    Public Class ChooseIDJobTests

        ''' <summary>
        ''' Opens the dialog (TView) on its topic, picks the roster row (or cancels when row is -1)
        ''' and gives back the IDs it listed and the one picked.
        ''' </summary>
        Private Shared Function Choose(Of TView As Control)(ByVal run As ProgramRun, ByVal topic As String, ByVal row As Integer, ByRef picked As Integer) As List(Of String)
            ' The handler runs while Publish shows the dialog and fills these locals; they are
            ' handed back to the caller only after Publish returns.
            Dim listed As List(Of String) = Nothing
            Dim chosen As Integer
            Dialogs.Expect(Of TView)( _
                Sub(view)
                    listed = Rows(view, "grdResults")
                    ' A negative row cancels after the rows are read, so chosen stays 0; the
                    ' callers pass Nothing for picked in that case.
                    If row < 0 Then
                        Dialogs.Click(view, "btnCancel")
                        Return
                    End If
                    PickRow(view, "grdResults", row)
                    ' The row's shown text is the ID itself, so a row whose text is "17" yields
                    ' 17.
                    chosen = CInt(listed(row))
                    Dialogs.Click(view, "btnOK")
                End Sub)
            run.Publish(topic)
            ' VB does not allow a ByRef parameter to be used inside a lambda, which is why chosen
            ' is set there and copied to picked here.
            picked = chosen
            Return listed
        End Function

        <Fact>
        Public Sub ChoosesAFamilyID()
            Dim run As New ProgramRun()
            Dim picked As Integer
            Dim first As List(Of String) = Choose(Of ChooseFamilyID)(run, "Choose Family ID", 1, picked)
            Dim again As List(Of String) = Choose(Of ChooseFamilyID)(run, "Choose Family ID", -1, Nothing)

            Assert.Equal(picked, run.Data.BenefitFamily.FFFamilyID)
            ' The second listing must equal the first without the picked ID, in the same order.
            Assert.Equal(first.Where(Function(id) id <> CStr(picked)), again)
        End Sub

        <Fact>
        Public Sub ChoosesAPersonID()
            Dim run As New ProgramRun(4)
            Dim picked As Integer
            Dim first As List(Of String) = Choose(Of ChoosePersonID)(run, "Choose Person ID", 2, picked)
            Dim again As List(Of String) = Choose(Of ChoosePersonID)(run, "Choose Person ID", -1, Nothing)

            Assert.Equal(picked, run.Data.CurrentFamilyMember.FFMemberID)
            Assert.Equal(first.Where(Function(id) id <> CStr(picked)), again)
        End Sub

    End Class

End Namespace
