Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A pregnancy of a participant and the infants born of it.
    ''' </summary>
    Public Class cPregnancy
        Inherits BusinessEntityBase

        Private _part_ID As Guid
        Private _effectiveDt As DateTimeOffset?
        Private _expectedDeliveryDt As DateTimeOffset?
        Private _expectedDeliveryDtDate As Date?
        Private _actualDeliveryDt As DateTimeOffset?
        Private _actualDeliveryDtDate As Date?
        Private _lastMenstrualPeriod As DateTimeOffset?
        Private _lastMenstrualPeriodDate As Date?
        Private _prepregnancyWtLB As Decimal?
        Private _prePregnancyBMI As Decimal?
        Private _insertDt As DateTimeOffset
        Private _cInfantBornList As New ClientList(Of cInfantBorn)
        Private _cInfantBornDeletedList As New ClientList(Of cInfantBorn)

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

        Public Property EffectiveDt() As DateTimeOffset?
            Get
                Return _effectiveDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _effectiveDt = value
            End Set
        End Property

        Public Property ExpectedDeliveryDt() As DateTimeOffset?
            Get
                Return _expectedDeliveryDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _expectedDeliveryDt = value
            End Set
        End Property

        Public Property ExpectedDeliveryDtDate() As Date?
            Get
                Return _expectedDeliveryDtDate
            End Get
            Set(ByVal value As Date?)
                _expectedDeliveryDtDate = value
            End Set
        End Property

        Public Property ActualDeliveryDt() As DateTimeOffset?
            Get
                Return _actualDeliveryDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _actualDeliveryDt = value
            End Set
        End Property

        Public Property ActualDeliveryDtDate() As Date?
            Get
                Return _actualDeliveryDtDate
            End Get
            Set(ByVal value As Date?)
                _actualDeliveryDtDate = value
            End Set
        End Property

        Public Property LastMenstrualPeriod() As DateTimeOffset?
            Get
                Return _lastMenstrualPeriod
            End Get
            Set(ByVal value As DateTimeOffset?)
                _lastMenstrualPeriod = value
            End Set
        End Property

        Public Property LastMenstrualPeriodDate() As Date?
            Get
                Return _lastMenstrualPeriodDate
            End Get
            Set(ByVal value As Date?)
                _lastMenstrualPeriodDate = value
            End Set
        End Property

        Public Property PrepregnancyWtLB() As Decimal?
            Get
                Return _prepregnancyWtLB
            End Get
            Set(ByVal value As Decimal?)
                _prepregnancyWtLB = value
            End Set
        End Property

        Public Property PrePregnancyBMI() As Decimal?
            Get
                Return _prePregnancyBMI
            End Get
            Set(ByVal value As Decimal?)
                _prePregnancyBMI = value
            End Set
        End Property

        Public Property InsertDt() As DateTimeOffset
            Get
                Return _insertDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _insertDt = value
            End Set
        End Property

        Public Property cInfantBornList() As ClientList(Of cInfantBorn)
            Get
                Return _cInfantBornList
            End Get
            Set(ByVal value As ClientList(Of cInfantBorn))
                _cInfantBornList = If(value, New ClientList(Of cInfantBorn))
            End Set
        End Property

        Public Property cInfantBornDeletedList() As ClientList(Of cInfantBorn)
            Get
                Return _cInfantBornDeletedList
            End Get
            Set(ByVal value As ClientList(Of cInfantBorn))
                _cInfantBornDeletedList = If(value, New ClientList(Of cInfantBorn))
            End Set
        End Property

    End Class

End Namespace
