Namespace Infrastructure.Interface

    ''' <summary>
    ''' Event arguments that carry one value.
    ''' </summary>
    Public Class EventArgs(Of T)
        Inherits System.EventArgs

        Private ReadOnly _data As T

        Public Sub New(ByVal data As T)
            _data = data
        End Sub

        Public ReadOnly Property Data() As T
            Get
                Return _data
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Event arguments that carry two values.
    ''' </summary>
    Public Class EventArgs(Of T1, T2)
        Inherits System.EventArgs

        Private ReadOnly _data1 As T1
        Private ReadOnly _data2 As T2

        Public Sub New(ByVal data1 As T1, ByVal data2 As T2)
            _data1 = data1
            _data2 = data2
        End Sub

    End Class

End Namespace
