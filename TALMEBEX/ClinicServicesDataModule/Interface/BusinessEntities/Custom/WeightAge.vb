Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' The weight-for-age percentile of a measurement (AnthroID).
    ''' </summary>
    Public Class WeightAge
        Inherits GrowthPercentile

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

End Namespace
