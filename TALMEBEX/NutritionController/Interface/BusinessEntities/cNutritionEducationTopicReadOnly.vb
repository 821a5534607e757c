Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace NutritionController.Interface.BusinessEntities

    ''' <summary>
    ''' A nutrition education topic, with the participant categories it is taught to (infant,
    ''' child, pregnant, breastfeeding, not breastfeeding), its sub-topics and its pamphlets.
    ''' </summary>
    Public Class cNutritionEducationTopicReadOnly

        ''' <summary>
        ''' The name and the five category flags are set once by the Friend constructor and have no
        ''' setters, so a built topic keeps the flags copied from its topic row.
        ''' </summary>
        Private ReadOnly _name As String
        Private ReadOnly _infantIn As Boolean
        Private ReadOnly _childIn As Boolean
        Private ReadOnly _pregnantIn As Boolean
        Private ReadOnly _breastfeedingIn As Boolean
        Private ReadOnly _notBreastfeedingIn As Boolean
        ''' <summary>
        ''' Both lists are created empty with the object, and the getters below return these same
        ''' lists. NutritionService.BuildTopic fills them after construction through those getters.
        ''' </summary>
        Private ReadOnly _subTopics As New ClientList(Of cNutritionEducationSubTopicReadOnly)
        Private ReadOnly _pamphlets As New ClientList(Of cNutritionEducationPamphletReadOnly)

        ''' <summary>
        ''' Friend, so only code in this assembly (NutritionService) creates topics; the sub-topic
        ''' and pamphlet lists are not taken here and stay empty until filled.
        ''' </summary>
        Friend Sub New(ByVal name As String, ByVal infantIn As Boolean, ByVal childIn As Boolean, ByVal pregnantIn As Boolean, _
                       ByVal breastfeedingIn As Boolean, ByVal notBreastfeedingIn As Boolean)
            _name = name
            _infantIn = infantIn
            _childIn = childIn
            _pregnantIn = pregnantIn
            _breastfeedingIn = breastfeedingIn
            _notBreastfeedingIn = notBreastfeedingIn
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        ''' <summary>
        ''' NutritionService.TopicsFor selects topics for category "I" by this flag. The four flags
        ''' below serve C, P, B and N the same way.
        ''' </summary>
        Public ReadOnly Property InfantIn() As Boolean
            Get
                Return _infantIn
            End Get
        End Property

        Public ReadOnly Property ChildIn() As Boolean
            Get
                Return _childIn
            End Get
        End Property

        Public ReadOnly Property PregnantIn() As Boolean
            Get
                Return _pregnantIn
            End Get
        End Property

        Public ReadOnly Property BreastfeedingIn() As Boolean
            Get
                Return _breastfeedingIn
            End Get
        End Property

        Public ReadOnly Property NotBreastfeedingIn() As Boolean
            Get
                Return _notBreastfeedingIn
            End Get
        End Property

        ''' <summary>
        ''' Returns the list itself, not a copy. BuildTopic adds only sub-topics left with at least
        ''' one counseling point, so an empty list means none passed the active filter.
        ''' </summary>
        Public ReadOnly Property cNutritionEducationSubTopicReadOnlyList() As ClientList(Of cNutritionEducationSubTopicReadOnly)
            Get
                Return _subTopics
            End Get
        End Property

        ''' <summary>
        ''' Returns the list itself. For a topic from GetNutritionEducationTopicsWithPamphlets it
        ''' holds only the pamphlets for every agency and those of the requested local agency.
        ''' </summary>
        Public ReadOnly Property cNutritionEducationPamphletReadOnlyList() As ClientList(Of cNutritionEducationPamphletReadOnly)
            Get
                Return _pamphlets
            End Get
        End Property

    End Class

End Namespace
