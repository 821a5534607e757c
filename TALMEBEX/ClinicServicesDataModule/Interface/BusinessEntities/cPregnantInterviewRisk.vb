Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A risk (PRC_ID) found in a pregnant interview, with its answer code or listed answers.
    ''' </summary>
    Public Class cPregnantInterviewRisk
        Inherits BusinessEntityBase

        Private _intv_ID As Guid
        Private _pRC_ID As Guid
        Private _riskCd As String
        Private _riskList As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property Intv_ID() As Guid
            Get
                Return _intv_ID
            End Get
            Set(ByVal value As Guid)
                _intv_ID = value
            End Set
        End Property

        Public Property PRC_ID() As Guid
            Get
                Return _pRC_ID
            End Get
            Set(ByVal value As Guid)
                _pRC_ID = value
            End Set
        End Property

        Public Property RiskCd() As String
            Get
                Return _riskCd
            End Get
            Set(ByVal value As String)
                _riskCd = value
            End Set
        End Property

        Public Property RiskList() As String
            Get
                Return _riskList
            End Get
            Set(ByVal value As String)
                _riskList = value
            End Set
        End Property

    End Class

End Namespace
