Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A measurement (anthropometric record) of a participant.
    ''' </summary>
    Public Class cAnthro
        Inherits BusinessEntityBase

        Private _part_ID As Guid
        Private _recordedDt As DateTimeOffset
        Private _collectedDt As DateTimeOffset?
        Private _weightLBS As Decimal?
        Private _heightInches As Decimal?
        Private _circumferenceInches As Decimal?
        Private _birthMeasureIn As Boolean
        Private _weeksGestationNr As Decimal?
        Private _prematureIn As Boolean?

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

        Public Property CollectedDt() As DateTimeOffset?
            Get
                Return _collectedDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _collectedDt = value
            End Set
        End Property

        Public Property WeightLBS() As Decimal?
            Get
                Return _weightLBS
            End Get
            Set(ByVal value As Decimal?)
                _weightLBS = value
            End Set
        End Property

        Public Property HeightInches() As Decimal?
            Get
                Return _heightInches
            End Get
            Set(ByVal value As Decimal?)
                _heightInches = value
            End Set
        End Property

        Public Property CircumferenceInches() As Decimal?
            Get
                Return _circumferenceInches
            End Get
            Set(ByVal value As Decimal?)
                _circumferenceInches = value
            End Set
        End Property

        Public Property BirthMeasureIn() As Boolean
            Get
                Return _birthMeasureIn
            End Get
            Set(ByVal value As Boolean)
                _birthMeasureIn = value
            End Set
        End Property

        Public Property WeeksGestationNr() As Decimal?
            Get
                Return _weeksGestationNr
            End Get
            Set(ByVal value As Decimal?)
                _weeksGestationNr = value
            End Set
        End Property

        Public Property PrematureIn() As Boolean?
            Get
                Return _prematureIn
            End Get
            Set(ByVal value As Boolean?)
                _prematureIn = value
            End Set
        End Property

    End Class

End Namespace
