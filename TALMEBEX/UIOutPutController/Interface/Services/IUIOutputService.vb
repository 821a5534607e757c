Namespace UIOutPutController.Interface.Services

    ''' <summary>
    ''' The report server: takes print requests for its numbered reports.
    ''' </summary>
    Public Interface IUIOutputService

        ''' <summary>
        ''' Asks for report reportNumber (29 participant care plan, 30 family care plan) with its
        ''' parameters, by parameter name (e.g. "@partID", "@startDate").
        ''' </summary>
        Sub PrintUIOutput(ByVal reportNumber As Integer, ByVal parameters As Dictionary(Of Object, Object))

    End Interface

End Namespace
