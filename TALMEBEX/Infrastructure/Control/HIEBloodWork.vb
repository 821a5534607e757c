Namespace Infrastructure.Control

    ''' <summary>
    ''' An HIE blood work record: date, hemoglobin, hematocrit and blood lead level. A row is a
    ''' record when it has a date and at least one of the three results.
    ''' </summary>
    Public Class HIEBloodWork
        Inherits HIERecordControl(Of HIEBloodEventArgs)

        Private _collected As DateTimeOffset?
        Private _hemoglobin As Decimal?
        Private _hematocrit As Decimal?
        Private _lead As Decimal?

        Protected Overrides Function ReadRow(ByVal row As DataRow) As Boolean
            _collected = DateOf(row, HIEColumns.BloodWorkDt)
            _hemoglobin = DecimalOf(row, HIEColumns.Hemoglobin)
            _hematocrit = DecimalOf(row, HIEColumns.Hematocrit)
            _lead = DecimalOf(row, HIEColumns.LeadLevel)
            AddField("Date", Shown(_collected))
            AddField("Hemoglobin", Shown(_hemoglobin, "g/dL"))
            AddField("Hematocrit", Shown(_hematocrit, "%"))
            AddField("Lead", Shown(_lead, "mcg/dL"))
            AddField("Provider", TextOf(row, HIEColumns.ProviderNm))
            Return _collected.HasValue AndAlso (_hemoglobin.HasValue OrElse _hematocrit.HasValue OrElse _lead.HasValue)
        End Function

        Protected Overrides Function CreateArgs(ByVal action As EnumHIEValidationAction) As HIEBloodEventArgs
            Return New HIEBloodEventArgs(ID, action, _collected, _hemoglobin, _hematocrit, _lead)
        End Function

    End Class

End Namespace
