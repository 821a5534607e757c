Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A sanction that disqualifies a participant until its end date.
    ''' </summary>
    Public Class cParticipantSanction
        Inherits BusinessEntityBase

        Private _beginDt As DateTimeOffset
        Private _endDt As DateTimeOffset

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property BeginDt() As DateTimeOffset
            Get
                Return _beginDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _beginDt = value
            End Set
        End Property

        Public Property EndDt() As DateTimeOffset
            Get
                Return _endDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _endDt = value
            End Set
        End Property

    End Class

End Namespace
