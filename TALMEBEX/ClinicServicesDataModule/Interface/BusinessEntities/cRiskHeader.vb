Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A risk assessment of a participant and the risks assessed.
    ''' </summary>
    Public Class cRiskHeader
        Inherits BusinessEntityBase

        Private _recordedDt As DateTimeOffset
        ''' <summary>
        ''' Starts as an empty list, so a header made by the parameterless constructor can be looped
        ''' over and added to without a check for Nothing; the setter below keeps that so.
        ''' </summary>
        Private _cRiskDetList As New ClientList(Of cRiskDet)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property RecordedDt() As DateTimeOffset
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _recordedDt = value
            End Set
        End Property

        Public Property cRiskDetList() As ClientList(Of cRiskDet)
            Get
                Return _cRiskDetList
            End Get
            Set(ByVal value As ClientList(Of cRiskDet))
                ' Assigning Nothing stores a new empty list instead, so cRiskDetList is never
                ' Nothing; an assigned list is kept as that same instance.
                _cRiskDetList = If(value, New ClientList(Of cRiskDet))
            End Set
        End Property

    End Class

End Namespace
