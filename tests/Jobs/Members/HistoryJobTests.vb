Imports TALMEBEX.PopUpModule

Namespace Jobs.Members

    ''' <summary>
    ''' Every call to ShowHistory builds its own ProgramRun, so the histories read for different
    ''' members never share state.
    ''' </summary>
    Public Class HistoryJobTests

        ''' <summary>
        ''' Opens the history on the member and gives back its grid's rows and status bar.
        ''' </summary>
        Private Shared Function ShowHistory(Of TView As Control)(ByVal member As Integer, ByVal topic As String, ByVal gridName As String, Optional ByRef status As String = Nothing) As List(Of String)
            Dim run As New ProgramRun(member)
            Dim shown As List(Of String) = Nothing
            Dim bar As String = Nothing
            Dialogs.Expect(Of TView)( _
                Sub(view)
                    shown = Rows(view, gridName)
                    ' The status bar is read while the dialog is still open, because that is where
                    ' the message shows when there is nothing to list.
                    bar = Dialogs.Status(view)
                    Dialogs.Click(view, "btnClose")
                End Sub)
            run.Publish(topic)
            ' An Optional ByRef parameter cannot be set inside the lambda, so bar is copied out
            ' after Publish returns.
            status = bar
            Return shown
        End Function

        <Fact>
        Public Sub ShowsTheWICStatusesNewestFirst()
            Dim shown As List(Of String) = ShowHistory(Of WICStatusHistory)(0, "WICStatusHistory", "grdStatusHistory")

            ' Cell 1 of each row holds the status and cell 0 the date parsed below.
            Assert.Equal({"Active", "Pending", "Terminated", "Active", "Pending"}, shown.Select(Function(row) row.Split("|"c)(1)))
            Dim dates As List(Of Date) = shown.Select(Function(row) Date.Parse(row.Split("|"c)(0))).ToList()
            ' Sorting the dates newest first and comparing the result with the original order
            ' proves the grid is already sorted; equal dates pass in any order.
            Assert.Equal(dates.OrderByDescending(Function(d) d), dates)
        End Sub

        <Fact>
        Public Sub ShowsTheFamilyMemberHistoryOr50551()
            Dim shown As List(Of String) = ShowHistory(Of FamilyMemberHistory)(0, "FamilyMemberHistory", "grdFamilyMemberHistory")
            Dim status As String = Nothing
            ' Member 4 has no family member history, so the grid is empty and the status starts
            ' with 50551 followed by a space.
            Dim none As List(Of String) = ShowHistory(Of FamilyMemberHistory)(4, "FamilyMemberHistory", "grdFamilyMemberHistory", status)

            Assert.Equal("Riverside County WIC / Main Street Clinic|301001|Elena Maria Reyes||6010561234017788", shown(0))
            Assert.StartsWith("Riverside County WIC / Eastgate Clinic|300412|Elena Maria Reyes|", shown(1))
            Assert.Empty(none)
            Assert.StartsWith("50551 ", status)
        End Sub

        <Fact>
        Public Sub ShowsTheApprovals()
            Dim shown As List(Of String) = ShowHistory(Of EndorserProxyHistory)(0, "ProxyEndorserApprovalHistory", "grdFamilyMemberHistory")

            Assert.Equal(2, shown.Count)
            ' An endorser row has one date followed by an empty last cell; a proxy row has two
            ' dates.
            Assert.Contains(shown, Function(row) Text.RegularExpressions.Regex.IsMatch(row, "^Endorser\|[\d/]+\|$"))
            Assert.Contains(shown, Function(row) Text.RegularExpressions.Regex.IsMatch(row, "^Proxy\|[\d/]+\|[\d/]+$"))
        End Sub

    End Class

End Namespace
