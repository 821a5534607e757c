''' <summary>
''' Print view contract: set initial dates, take a status error, and expose start and end dates.
''' </summary>
Public Interface ICarePlanFamilyPrint
    Sub SetInitialDates()
    WriteOnly Property StatusBarError() As String
    Property StartDate() As Date
    Property EndDate() As Date
End Interface
