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

        ''' <summary>
        ''' The date the record was taken, as MM/dd/yyyy; an empty string while it has none.
        ''' </summary>
        Public ReadOnly Property RecordedDtString() As String
            Get
                If _recordedDt = Nothing Then
                    Return String.Empty
                End If
                Return _recordedDt.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property

        ''' <summary>
        ''' The date the measurement counts from: the collected date, else the recorded date.
        ''' </summary>
        Friend ReadOnly Property MeasuredOn() As Date
            Get
                If _collectedDt.HasValue Then
                    Return _collectedDt.Value.Date
                End If
                Return _recordedDt.Date
            End Get
        End Property

        ''' <summary>
        ''' A measurement written as whole units and a fraction, to the precision it is taken at:
        ''' a height or length (isWeight False) to the eighth of an inch, "30 3/8"; a weight to the
        ''' quarter pound, "150 1/4"; an infant's weight (isInfant True) in pounds and ounces, the
        ''' ounces as sixteenths and not reduced, "7 8/16" for 7 lb 8 oz. The value is rounded to
        ''' the nearest step (halves away from zero); a whole result has no fraction, "30".
        ''' </summary>
        Public Function ConvertDecimaltoFraction(ByVal isWeight As Boolean, ByVal value As Decimal, ByVal isInfant As Boolean) As String
            Dim denominator As Integer
            Dim reduce As Boolean = True
            If Not isWeight Then
                denominator = 8
            ElseIf isInfant Then
                denominator = 16
                reduce = False
            Else
                denominator = 4
            End If
            Dim steps As Decimal = Math.Round(Math.Abs(value) * denominator, MidpointRounding.AwayFromZero)
            Dim whole As Decimal = Decimal.Truncate(steps / denominator)
            Dim numerator As Integer = CInt(steps - whole * denominator)
            Dim sign As String = If(value < 0D AndAlso steps > 0D, "-", String.Empty)
            If numerator = 0 Then
                Return sign & whole.ToString("0", Globalization.CultureInfo.InvariantCulture)
            End If
            If reduce Then
                Do While numerator Mod 2 = 0
                    numerator \= 2
                    denominator \= 2
                Loop
            End If
            Dim fraction As String = numerator.ToString() & "/" & denominator.ToString()
            If whole = 0D Then
                Return sign & fraction
            End If
            Return sign & whole.ToString("0", Globalization.CultureInfo.InvariantCulture) & " " & fraction
        End Function

    End Class

End Namespace
