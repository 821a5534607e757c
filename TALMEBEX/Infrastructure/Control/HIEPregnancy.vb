Namespace Infrastructure.Control

    ''' <summary>
    ''' An HIE pregnancy record: the expected delivery date and the date the provider recorded
    ''' it. A row is a record when it has an expected delivery date.
    ''' </summary>
    Public Class HIEPregnancy
        Inherits HIERecordControl(Of HIEPregEventArgs)

        Private _expectedDelivery As DateTimeOffset?
        Private _collected As DateTimeOffset?

        Protected Overrides Function ReadRow(ByVal row As DataRow) As Boolean
            _expectedDelivery = DateOf(row, HIEColumns.ExpectedDeliveryDate)
            _collected = DateOf(row, HIEColumns.CollectedDt)
            AddField("Expected delivery", Shown(_expectedDelivery))
            AddField("Recorded", Shown(_collected))
            AddField("Provider", TextOf(row, HIEColumns.ProviderNm))
            Return _expectedDelivery.HasValue
        End Function

        Protected Overrides Function CreateArgs(ByVal action As EnumHIEValidationAction) As HIEPregEventArgs
            Return New HIEPregEventArgs(ID, action, _expectedDelivery, _collected)
        End Function

    End Class

End Namespace
