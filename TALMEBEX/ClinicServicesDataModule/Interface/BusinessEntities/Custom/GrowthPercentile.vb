Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' A growth chart percentile of one measurement (AnthroID), as the back end stores it: the
    ''' date the measurement was collected and the percentile, not adjusted for gestational age.
    ''' </summary>
    Public MustInherit Class GrowthPercentile
        Inherits BusinessEntityBase

        Private _anthroID As Guid
        Private _collectedDt As DateTimeOffset?
        Private _unadjustedPercentile As Decimal?

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Protected Sub New()
        End Sub

        Public Property AnthroID() As Guid
            Get
                Return _anthroID
            End Get
            Set(ByVal value As Guid)
                _anthroID = value
            End Set
        End Property

        Public Property CollectedDt() As DateTimeOffset?
            Get
                Return _collectedDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _collectedDt = value
            End Set
        End Property

        Public Property UnadjustedPercentile() As Decimal?
            Get
                Return _unadjustedPercentile
            End Get
            Set(ByVal value As Decimal?)
                _unadjustedPercentile = value
            End Set
        End Property

    End Class

End Namespace
