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

        ''' <summary>
        ''' Days from the first day of the last menstrual period to the expected delivery date.
        ''' </summary>
        Public Const FullTermDays As Integer = 280

        ''' <summary>
        ''' The expected delivery date: the date of ExpectedDeliveryDt, else ExpectedDeliveryDtDate,
        ''' else 280 days after the last menstrual period; Nothing when none is known.
        ''' </summary>
        Public ReadOnly Property ExpectedDeliveryDate() As Date?
            Get
                Dim expected As Date? = DayOf(_expectedDeliveryDt, _expectedDeliveryDtDate)
                If expected.HasValue Then
                    Return expected
                End If
                Dim lastPeriod As Date? = DayOf(_lastMenstrualPeriod, _lastMenstrualPeriodDate)
                If lastPeriod.HasValue Then
                    Return lastPeriod.Value.AddDays(FullTermDays)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The day gestation is counted from: the first day of the last menstrual period
        ''' (LastMenstrualPeriod, else LastMenstrualPeriodDate), else 280 days before the expected
        ''' delivery date; Nothing when neither is known.
        ''' </summary>
        Public ReadOnly Property PregnancyStartDate() As Date?
            Get
                Dim lastPeriod As Date? = DayOf(_lastMenstrualPeriod, _lastMenstrualPeriodDate)
                If lastPeriod.HasValue Then
                    Return lastPeriod
                End If
                Dim expected As Date? = DayOf(_expectedDeliveryDt, _expectedDeliveryDtDate)
                If expected.HasValue Then
                    Return expected.Value.AddDays(-FullTermDays)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The day of delivery (ActualDeliveryDt, else ActualDeliveryDtDate); Nothing while the
        ''' pregnancy has not ended.
        ''' </summary>
        Public ReadOnly Property DeliveryDate() As Date?
            Get
                Return DayOf(_actualDeliveryDt, _actualDeliveryDtDate)
            End Get
        End Property

        ''' <summary>
        ''' Weeks of gestation on asOf (or on the delivery date when the pregnancy ended before
        ''' asOf), held as whole weeks plus the remaining days in tenths: 24 weeks 3 days is 24.3.
        ''' Nothing when the start is unknown or asOf is before it.
        ''' </summary>
        Public Function WeeksGestation(ByVal asOf As Date) As Decimal?
            Dim start As Date? = PregnancyStartDate
            If Not start.HasValue Then
                Return Nothing
            End If
            Dim until As Date = asOf.Date
            Dim delivered As Date? = DeliveryDate
            If delivered.HasValue AndAlso delivered.Value < until Then
                until = delivered.Value
            End If
            If until < start.Value Then
                Return Nothing
            End If
            Return ToWeeksGestation((until - start.Value).Days)
        End Function

        ''' <summary>
        ''' A count of days as weeks plus the remaining days in tenths: 171 days is 24.3.
        ''' </summary>
        Public Shared Function ToWeeksGestation(ByVal days As Integer) As Decimal
            Return CDec(days \ 7) + CDec(days Mod 7) / 10D
        End Function

        ''' <summary>
        ''' The number of days a weeks-gestation value (weeks plus days in tenths) stands for:
        ''' 24.3 is 171 days.
        ''' </summary>
        Public Shared Function GestationDays(ByVal weeksGestation As Decimal) As Integer
            Dim weeks As Integer = CInt(Decimal.Truncate(weeksGestation))
            Dim days As Integer = CInt(Decimal.Round((weeksGestation - weeks) * 10D, MidpointRounding.AwayFromZero))
            Return weeks * 7 + days
        End Function

        ''' <summary>
        ''' A weeks-gestation value written as weeks and sevenths, "24 3/7"; an empty string for
        ''' Nothing.
        ''' </summary>
        Public Shared Function FormatWeeksGestation(ByVal weeksGestation As Decimal?) As String
            If Not weeksGestation.HasValue Then
                Return String.Empty
            End If
            Dim days As Integer = GestationDays(weeksGestation.Value)
            Return (days \ 7).ToString() & " " & (days Mod 7).ToString() & "/7"
        End Function

        ''' <summary>
        ''' True when the infants born of this pregnancy include the family member memberID.
        ''' </summary>
        Public Function HasInfant(ByVal memberID As Guid) As Boolean
            Return _cInfantBornList.Any(Function(infant) infant.FmemId = memberID)
        End Function

        Private Shared Function DayOf(ByVal value As DateTimeOffset?, ByVal dateOnly As Date?) As Date?
            If value.HasValue Then
                Return value.Value.Date
            End If
            If dateOnly.HasValue Then
                Return dateOnly.Value.Date
            End If
            Return Nothing
        End Function

    End Class

End Namespace
