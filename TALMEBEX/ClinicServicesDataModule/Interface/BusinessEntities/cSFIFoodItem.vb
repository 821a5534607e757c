Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A food product (PCon_ID) and quantity of a standard food issuance; ID is the issuance's ID,
    ''' shared by its items.
    ''' </summary>
    Public Class cSFIFoodItem
        Inherits BusinessEntityBase

        Private _pCon_ID As Guid
        Private _itemQt As Decimal?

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

        Public Property ItemQt() As Decimal?
            Get
                Return _itemQt
            End Get
            Set(ByVal value As Decimal?)
                _itemQt = value
            End Set
        End Property

    End Class

End Namespace
