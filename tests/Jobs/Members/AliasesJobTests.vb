Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule

Namespace Jobs.Members

    Public Class AliasesJobTests

        ''' <summary>
        ''' A new row shows 9001 for each blank required name and cannot be closed until both are
        ''' given; Remove Row (9040) moves the alias to the deleted list.
        ''' </summary>
        <Fact>
        Public Sub AddsOneAliasAndRemovesAnother()
            Dim run As New ProgramRun(0)
            Dim statuses As New List(Of String)
            Dim closeEnabled As Boolean = True
            Dialogs.Expect(Of Aliases)( _
                Sub(view)
                    Dialogs.Click(view, "btnAddRow")
                    statuses.Add(Dialogs.Status(view))
                    TypeCell(view, "grdAliases", "colFirstName", "Helena")
                    statuses.Add(Dialogs.Status(view))
                    closeEnabled = Dialogs.Find(Of Button)(view, "btnClose").Enabled
                    TypeCell(view, "grdAliases", "colLastname", "Reyes")
                    PickRow(view, "grdAliases", 0)
                    Dialogs.Click(view, "btnRemoveRow")
                End Sub)
            Dialogs.ExpectMessage("Yes")
            Dialogs.Expect(Of Aliases)(Sub(view) Dialogs.Click(view, "btnClose"))
            run.Publish("Aliases")

            Assert.Equal({"9001 First Name is required.", "9001 Last Name is required."}, statuses)
            Assert.False(closeEnabled)
            Dim elena As cFamilyMember = run.Data.CurrentFamilyMember
            Assert.Equal({"Elena Torres", "Helena Reyes"}, elena.cFMAliasList.Select(Function(a) a.FirstName & " " & a.LastName).OrderBy(Function(n) n))
            Assert.Equal("Reyes-Torres", elena.cFMAliasDeletedList.Single().LastName)
        End Sub

        ''' <summary>
        ''' A row left unfinished when the focus went elsewhere (a click on the disabled Close) is
        ''' finished by clicking into its cell and typing; Return takes that cell's edit, and one
        ''' click on Close then closes the dialog with the alias.
        ''' </summary>
        <Fact>
        Public Sub FinishesARowAfterTheFocusLeftTheGrid()
            Dim run As New ProgramRun(0)
            Dim status As String = Nothing
            Dialogs.Expect(Of Aliases)( _
                Sub(view)
                    Dim grid As DataGridView = Dialogs.Find(Of DataGridView)(view, "grdAliases")
                    Dialogs.MouseClick(Dialogs.Find(Of Button)(view, "btnAddRow"))
                    Dialogs.MouseClick(grid, CellMiddle(grid, "colFirstName"))
                    Dialogs.KeyboardType("Ana")
                    Dialogs.MouseClick(Dialogs.Find(Of Button)(view, "btnClose"))
                    status = Dialogs.Status(view)
                    Dialogs.MouseClick(grid, CellMiddle(grid, "colLastname"))
                    Dialogs.KeyboardType("Diaz")
                    Dialogs.PressKeyThenClick("Return", Dialogs.Find(Of Button)(view, "btnClose"))
                End Sub)
            run.Publish("Aliases")

            Assert.Equal("9001 Last Name is required.", status)
            Assert.Contains("Ana Diaz", run.Data.CurrentFamilyMember.cFMAliasList.Select(Function(a) a.FirstName & " " & a.LastName))
        End Sub

        ''' <summary>
        ''' The middle of the column's cell in the grid's last row.
        ''' </summary>
        Private Shared Function CellMiddle(ByVal grid As DataGridView, ByVal column As String) As Drawing.Point
            Dim cell As Drawing.Rectangle = grid.GetCellDisplayRectangle(grid.Columns(column).Index, grid.Rows.Count - 1, False)
            Return New Drawing.Point(cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2)
        End Function

    End Class

End Namespace
