Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace NutritionController.Interface.BusinessEntities

    ''' <summary>
    ''' A sub-topic of a nutrition education topic and its counseling points.
    ''' </summary>
    Public Class cNutritionEducationSubTopicReadOnly

        Private ReadOnly _name As String
        ''' <summary>
        ''' The list is created with the sub-topic and never replaced, so the property below is
        ''' never Nothing and returns the same instance on every call; anything added to it shows
        ''' through every reference.
        ''' </summary>
        Private ReadOnly _counselingPoints As New ClientList(Of cNutritionEducationCounselingPointReadOnly)

        ''' <summary>
        ''' Only the name is given; a new sub-topic starts with an empty list of counseling points.
        ''' </summary>
        Friend Sub New(ByVal name As String)
            _name = name
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property cNutritionEducationCounselingPointReadOnlyList() As ClientList(Of cNutritionEducationCounselingPointReadOnly)
            Get
                Return _counselingPoints
            End Get
        End Property

    End Class

End Namespace
