Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' One line of a care plan's education summary: a counseling point (or pamphlet) with the
    ''' topic and subtopic it belongs to, by name.
    ''' </summary>
    Public Class EducationTopic

        Private _topic As String
        Private _subTopic As String
        Private _point As String

        Public Property Topic() As String
            Get
                Return _topic
            End Get
            Set(ByVal value As String)
                _topic = value
            End Set
        End Property

        Public Property SubTopic() As String
            Get
                Return _subTopic
            End Get
            Set(ByVal value As String)
                _subTopic = value
            End Set
        End Property

        ''' <summary>
        ''' The counseling point's or the pamphlet's name.
        ''' </summary>
        Public Property Point() As String
            Get
                Return _point
            End Get
            Set(ByVal value As String)
                _point = value
            End Set
        End Property

    End Class

End Namespace
