Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.NutritionController.Interface.BusinessEntities

Namespace NutritionController.Interface.Services

    ''' <summary>
    ''' The nutrition education catalogue: topics, their sub-topics and counseling points, and
    ''' their pamphlets. Each call builds new objects.
    ''' </summary>
    Public Interface INutritionService

        ''' <summary>
        ''' Every topic with its sub-topics (those that have counseling points), counseling points
        ''' and pamphlets; with activeOnly True only what is still in use (False also gives
        ''' retired entries, which recorded education may still name).
        ''' </summary>
        Function GetNutritionEducationTopics(ByVal activeOnly As Boolean) As ClientList(Of cNutritionEducationTopicReadOnly)

        ''' <summary>
        ''' As GetNutritionEducationTopics, with the topics and the entries under them filtered
        ''' apart: activeTopicsOnly leaves out retired topics, activeEntriesOnly retired
        ''' sub-topics, counseling points and pamphlets.
        ''' </summary>
        Function GetNutritionEducationTopics(ByVal activeTopicsOnly As Boolean, ByVal activeEntriesOnly As Boolean) As ClientList(Of cNutritionEducationTopicReadOnly)

        ''' <summary>
        ''' The topics for the participant category (I infant, C child, P pregnant,
        ''' B breastfeeding, N not breastfeeding; trimmed, any case) that have counseling points,
        ''' each with its sub-topics that have points and all its pamphlets, whatever agency
        ''' hands them out. An unknown category gives an empty list.
        ''' </summary>
        Function GetNutritionEducationTopicsWithCouselingPoints(ByVal activeOnly As Boolean, ByVal participantTypeCd As String) As ClientList(Of cNutritionEducationTopicReadOnly)

        ''' <summary>
        ''' The topics for the participant category that have pamphlets the local agency hands
        ''' out (those of every agency and its own), each with only those pamphlets (and its
        ''' sub-topics and counseling points). With no agency, only the pamphlets of every agency
        ''' count. An unknown category gives an empty list.
        ''' </summary>
        Function GetNutritionEducationTopicsWithPamphlets(ByVal activeOnly As Boolean, ByVal participantTypeCd As String, ByVal localAgencyId As Guid?) As ClientList(Of cNutritionEducationTopicReadOnly)

    End Interface

End Namespace
