Namespace Infrastructure.Control

    ''' <summary>
    ''' An HIE immunization record for the infant or child interview: the date and the number of
    ''' DTaP doses given by then. A row is a record when it has both.
    ''' </summary>
    Public Class HIEInterview
        Inherits HIERecordControl(Of HIEInterviewEventArgs)

        Private _dTaP As Integer?

        Protected Overrides Function ReadRow(ByVal row As DataRow) As Boolean
            Dim immunized As DateTimeOffset? = DateOf(row, HIEColumns.ImmunizationDt)
            _dTaP = IntegerOf(row, HIEColumns.DTaPNr)
            AddField("Immunization date", Shown(immunized))
            AddField("DTaP doses", If(_dTaP.HasValue, _dTaP.Value.ToString(), Nothing))
            AddField("Provider", TextOf(row, HIEColumns.ProviderNm))
            Return immunized.HasValue AndAlso _dTaP.HasValue
        End Function

        Protected Overrides Function CreateArgs(ByVal action As EnumHIEValidationAction) As HIEInterviewEventArgs
            Return New HIEInterviewEventArgs(ID, action, _dTaP)
        End Function

    End Class

End Namespace
