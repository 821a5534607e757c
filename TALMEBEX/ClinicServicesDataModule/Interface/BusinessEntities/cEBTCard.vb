Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' An EBT card of an income family. StatusCd A is an active card.
    ''' </summary>
    Public Class cEBTCard
        Inherits BusinessEntityBase

        Private _statusCd As String
        Private _deactivatedDt As DateTimeOffset?

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property StatusCd() As String
            Get
                Return _statusCd
            End Get
            Set(ByVal value As String)
                _statusCd = value
            End Set
        End Property

        Public Property DeactivatedDt() As DateTimeOffset?
            Get
                Return _deactivatedDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _deactivatedDt = value
            End Set
        End Property

        Public Const ActiveStatus As String = "A"

        ''' <summary>
        ''' A card with status A that has not been deactivated (no deactivation date, or one still
        ''' to come).
        ''' </summary>
        Public ReadOnly Property IsAnActiveCard() As Boolean
            Get
                Return _statusCd IsNot Nothing AndAlso String.Equals(_statusCd.Trim(), ActiveStatus, StringComparison.OrdinalIgnoreCase) AndAlso _
                    (Not _deactivatedDt.HasValue OrElse _deactivatedDt.Value > DateTimeOffset.Now)
            End Get
        End Property

    End Class

End Namespace
