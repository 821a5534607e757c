Namespace SystemParameterController.Interface.BusinessEntities

    ''' <summary>
    ''' A configuration value. A parameter holds a text value (often YES / NO), a whole number, or
    ''' a pair of bounds; what it does not hold is Nothing.
    ''' </summary>
    Public Class cSystemParameter

        Private ReadOnly _characterValue As String
        Private ReadOnly _integerValue As Integer?
        Private ReadOnly _pairMin As Integer?
        Private ReadOnly _pairMax As Integer?

        Friend Sub New(ByVal characterValue As String, ByVal integerValue As Integer?, ByVal pairMin As Integer?, ByVal pairMax As Integer?)
            _characterValue = characterValue
            _integerValue = integerValue
            _pairMin = pairMin
            _pairMax = pairMax
        End Sub

        Public ReadOnly Property CharacterValue() As String
            Get
                Return _characterValue
            End Get
        End Property

        Public ReadOnly Property IntegerValue() As Integer?
            Get
                Return _integerValue
            End Get
        End Property

        ''' <summary>
        ''' The lower bound of a pair parameter.
        ''' </summary>
        Public ReadOnly Property PairMin() As Integer?
            Get
                Return _pairMin
            End Get
        End Property

        ''' <summary>
        ''' The upper bound of a pair parameter.
        ''' </summary>
        Public ReadOnly Property PairMax() As Integer?
            Get
                Return _pairMax
            End Get
        End Property

    End Class

End Namespace
