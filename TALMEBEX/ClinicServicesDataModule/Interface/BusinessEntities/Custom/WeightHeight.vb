Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' The weight-for-length or weight-for-stature percentile of a measurement (AnthroID).
    ''' </summary>
    Public Class WeightHeight
        Inherits GrowthPercentile

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

End Namespace
