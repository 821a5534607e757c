Namespace ErrorMessageController.Interface.BusinessEntities

    ''' <summary>
    ''' A numbered message: the number shown before the text, and the text, which may hold {0},
    ''' {1} placeholders that the caller fills with String.Format.
    ''' </summary>
    Public Class cErrorMessage

        Private _publicErrorCd As Integer
        Private _publicErrorDc As String

        Public Sub New()
        End Sub

        Friend Sub New(ByVal publicErrorCd As Integer, ByVal publicErrorDc As String)
            _publicErrorCd = publicErrorCd
            _publicErrorDc = publicErrorDc
        End Sub

        Public Property PublicErrorCd() As Integer
            Get
                Return _publicErrorCd
            End Get
            Set(ByVal value As Integer)
                _publicErrorCd = value
            End Set
        End Property

        Public Property PublicErrorDc() As String
            Get
                Return _publicErrorDc
            End Get
            Set(ByVal value As String)
                _publicErrorDc = value
            End Set
        End Property

    End Class

End Namespace
