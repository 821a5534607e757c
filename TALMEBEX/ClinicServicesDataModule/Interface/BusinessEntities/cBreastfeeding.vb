Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A breastfeeding history record of an infant or child: started on StartDate, at Age weeks.
    ''' </summary>
    Public Class cBreastfeeding
        Inherits BusinessEntityBase

        Private _part_ID As Guid
        Private _recordedDt As DateTimeOffset
        Private _recordedDtDate As Date
        Private _startDate As Date?
        Private _age As Integer?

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

        Public Property RecordedDtDate() As Date
            Get
                Return _recordedDtDate
            End Get
            Set(ByVal value As Date)
                _recordedDtDate = value
            End Set
        End Property

        Public Property StartDate() As Date?
            Get
                Return _startDate
            End Get
            Set(ByVal value As Date?)
                _startDate = value
            End Set
        End Property

        Public Property Age() As Integer?
            Get
                Return _age
            End Get
            Set(ByVal value As Integer?)
                _age = value
            End Set
        End Property

    End Class

End Namespace
