Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A risk (PRC_ID) found in an interview, with its answer code or listed answers.
    ''' </summary>
    Public MustInherit Class InterviewRisk
        Inherits BusinessEntityBase

        ''' <summary>
        ''' With no constructor of its own, a derived risk reaches the base's parameterless New, so
        ''' it starts with IsNew False and an ID left unset until the loader sets them.
        ''' </summary>
        Private _pRC_ID As Guid
        ''' <summary>
        ''' RiskCd and RiskList are independent strings; either, both or neither may be set, and
        ''' nothing here prefers one over the other.
        ''' </summary>
        Private _riskCd As String
        Private _riskList As String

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
