Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace CodeController.Interface.BusinessEntities

    ''' <summary>
    ''' The codes of one code type, as the code service hands them out.
    ''' </summary>
    Public Class cCodeType

        Private ReadOnly _codeList As ClientList(Of cCode)

        Friend Sub New(ByVal codes As IEnumerable(Of cCode))
            _codeList = New ClientList(Of cCode)(codes)
        End Sub

        Public ReadOnly Property cCodeList() As ClientList(Of cCode)
            Get
                Return _codeList
            End Get
        End Property

    End Class

End Namespace
