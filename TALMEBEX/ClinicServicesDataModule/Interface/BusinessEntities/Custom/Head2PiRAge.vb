Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' The head-circumference-for-age percentile of a measurement (AnthroID).
    ''' </summary>
    Public Class Head2PiRAge
        Inherits GrowthPercentile

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

End Namespace
