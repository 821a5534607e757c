''' <summary>
''' Display contract in which each member takes a compare date and a DataTable; the anthro call also
''' takes birth anthro data and a separate bloodwork date and table.
''' </summary>
Public Interface IHIEDataDisplay
    Sub DisplayAnthroAndBloodwork(ByVal birthAnthro As DataTable, ByVal anthroCompareDate As Date, ByVal anthro As DataTable, ByVal bwCompareDate As Date, ByVal bw As DataTable)
    Sub DisplayPregnancy(ByVal compareDate As Date, ByVal data As DataTable)
    Sub DisplayInterview(ByVal compareDate As Date, ByVal data As DataTable)
    Sub DisplayMedDoc(ByVal compareDate As Date, ByVal data As DataTable)
End Interface
