Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' The BMI-for-age percentile of a measurement (AnthroID).
    ''' </summary>
    Public Class BMIAge
        Inherits GrowthPercentile

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

End Namespace
