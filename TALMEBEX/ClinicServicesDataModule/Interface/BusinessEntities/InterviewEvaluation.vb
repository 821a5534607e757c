Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' What the nutrition interviews (infant, child, pregnant, postpartum and breastfeeding) have
    ''' in common.
    ''' </summary>
    Public Class InterviewEvaluation
        Inherits BusinessEntityBase

        Private _part_ID As Guid
        Private _recordedDt As DateTimeOffset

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

        Public Property RecordedDt() As DateTimeOffset
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _recordedDt = value
            End Set
        End Property

    End Class

End Namespace
