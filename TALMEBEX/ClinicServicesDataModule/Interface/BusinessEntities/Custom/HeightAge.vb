Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' The length- or stature-for-age percentile of a measurement (AnthroID).
    ''' </summary>
    Public Class HeightAge
        Inherits GrowthPercentile

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

End Namespace
