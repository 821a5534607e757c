Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Formula returned by a participant.
    ''' </summary>
    Public Class cReturnedFormula
        Inherits BusinessEntityBase

        Private _part_ID As Guid
        Private _incF_ID As Guid
        Private _pCon_ID As Guid
        Private _quantity As Decimal?
        Private _returnDt As DateTimeOffset?

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property Part_ID() As Guid
            Get
                Return _part_ID
            End Get
            Set(ByVal value As Guid)
                _part_ID = value
            End Set
        End Property

        Public Property IncF_ID() As Guid
            Get
                Return _incF_ID
            End Get
            Set(ByVal value As Guid)
                _incF_ID = value
            End Set
        End Property

        Public Property PCon_ID() As Guid
            Get
                Return _pCon_ID
            End Get
            Set(ByVal value As Guid)
                _pCon_ID = value
            End Set
        End Property

        Public Property Quantity() As Decimal?
            Get
                Return _quantity
            End Get
            Set(ByVal value As Decimal?)
                _quantity = value
            End Set
        End Property

        Public Property ReturnDt() As DateTimeOffset?
            Get
                Return _returnDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _returnDt = value
            End Set
        End Property

    End Class

End Namespace
