Namespace CodeController.Interface.BusinessEntities

    ''' <summary>
    ''' One code of a code type: the code stored on the records (AssignedCd) and the text shown
    ''' for it (LongDc).
    ''' </summary>
    Public Class cCode

        Private ReadOnly _assignedCd As String
        Private ReadOnly _longDc As String
        Private ReadOnly _activeIn As Boolean

        Friend Sub New(ByVal assignedCd As String, ByVal longDc As String, ByVal activeIn As Boolean)
            _assignedCd = assignedCd
            _longDc = longDc
            _activeIn = activeIn
        End Sub

        Public ReadOnly Property AssignedCd() As String
            Get
                Return _assignedCd
            End Get
        End Property

        Public ReadOnly Property LongDc() As String
            Get
                Return _longDc
            End Get
        End Property

        ''' <summary>
        ''' False for a code no longer offered; it stays in the full list so recorded values
        ''' still show.
        ''' </summary>
        Friend ReadOnly Property ActiveIn() As Boolean
            Get
                Return _activeIn
            End Get
        End Property

    End Class

End Namespace
