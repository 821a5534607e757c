Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A risk assessed in a risk assessment.
    ''' </summary>
    Public Class cRiskDet
        Inherits BusinessEntityBase

        Private _riskH_ID As Guid
        Private _participantRiskCd As String
        Private _name As String
        Private _risksort As Integer

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property RiskH_ID() As Guid
            Get
                Return _riskH_ID
            End Get
            Set(ByVal value As Guid)
                _riskH_ID = value
            End Set
        End Property

        Public Property ParticipantRiskCd() As String
            Get
                Return _participantRiskCd
            End Get
            Set(ByVal value As String)
                _participantRiskCd = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Public Property Risksort() As Integer
            Get
                Return _risksort
            End Get
            Set(ByVal value As Integer)
                _risksort = value
            End Set
        End Property

    End Class

End Namespace
