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

    End Class

End Namespace
