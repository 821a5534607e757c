Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A food product (PCon_ID) and quantity of an EBT issuance.
    ''' </summary>
    Public Class cParticipantEBTIssueFood
        Inherits BusinessEntityBase

        Private _pCon_ID As Guid
        Private _quantity As Decimal?

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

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

    End Class

End Namespace
