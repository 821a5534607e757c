Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A serialized inventory item (such as a breast pump, type BPMP) issued to a participant,
    ''' until it is returned.
    ''' </summary>
    Public Class cSerializedInventoryItemIssued
        Inherits BusinessEntityBase

        Private _itemTypeCd As String
        Private _issueDt As DateTimeOffset
        Private _returnDt As DateTimeOffset?

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property ItemTypeCd() As String
            Get
                Return _itemTypeCd
            End Get
            Set(ByVal value As String)
                _itemTypeCd = value
            End Set
        End Property

        Public Property IssueDt() As DateTimeOffset
            Get
                Return _issueDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _issueDt = value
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

        ''' <summary>
        ''' True when the item is of the given type (codes compared trimmed, without regard to
        ''' case).
        ''' </summary>
        Public Function IsOfType(ByVal itemType As String) As Boolean
            Return _itemTypeCd IsNot Nothing AndAlso String.Equals(_itemTypeCd.Trim(), itemType, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' True while the item is with the participant: not returned, or returned only on a date
        ''' still to come.
        ''' </summary>
        Public ReadOnly Property IsOut() As Boolean
            Get
                Return Not _returnDt.HasValue OrElse _returnDt.Value > DateTimeOffset.Now
            End Get
        End Property

    End Class

End Namespace
