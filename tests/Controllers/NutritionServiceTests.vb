Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.NutritionController
Imports TALMEBEX.NutritionController.Interface.BusinessEntities

Public Class NutritionServiceTests

    ''' <summary>
    ''' The two agencies whose pamphlet lists the second test compares.
    ''' </summary>
    Private Shared ReadOnly RiversideAgency As New Guid("1a000000-0000-0000-0000-000000000001")
    Private Shared ReadOnly LakeshoreAgency As New Guid("1a000000-0000-0000-0000-000000000002")

    ''' <summary>
    ''' Topic names in returned order, so the assertions also check ordering.
    ''' </summary>
    Private Shared Function Names(ByVal topics As ClientList(Of cNutritionEducationTopicReadOnly)) As String()
        Return topics.Select(Function(topic) topic.Name).ToArray()
    End Function

    ''' <summary>
    ''' Flattens topics to subtopics to counseling points and takes their names, so one check covers
    ''' every level.
    ''' </summary>
    Private Shared Function PointNames(ByVal topics As ClientList(Of cNutritionEducationTopicReadOnly)) As String()
        Return topics.SelectMany(Function(topic) topic.cNutritionEducationSubTopicReadOnlyList) _
                     .SelectMany(Function(subTopic) subTopic.cNutritionEducationCounselingPointReadOnlyList) _
                     .Select(Function(point) point.Name).ToArray()
    End Function

    <Fact>
    Public Sub CounselingTopicsAreThoseTaughtToTheCategoryAndInUse()
        Dim service As New NutritionService
        ' The category " i " has spaces and is lower case, yet it still gives the infant topics.
        Dim infantTopics As ClientList(Of cNutritionEducationTopicReadOnly) = service.GetNutritionEducationTopicsWithCouselingPoints(True, " i ")

        Assert.Equal({"Family Care Plan", "Infant Feeding"}, Names(infantTopics))
        ' The retired point that GetNutritionEducationTopics(True) leaves out is absent here too.
        Assert.DoesNotContain("Diluting concentrate by the cup", PointNames(infantTopics))
        ' With no agency given, the first topic carries both pamphlets, while Riverside's filtered
        ' list below keeps only one of them.
        Assert.Equal({"Eating Well Together", "Family Activity Ideas"}, infantTopics(0).cNutritionEducationPamphletReadOnlyList.Select(Function(p) p.Name))
        ' A category that no topic is taught to gives an empty list.
        Assert.Empty(service.GetNutritionEducationTopicsWithCouselingPoints(True, "X"))
    End Sub

    <Fact>
    Public Sub PamphletTopicsKeepOnlyThePamphletsTheAgencyHandsOut()
        Dim service As New NutritionService
        Dim riverside = service.GetNutritionEducationTopicsWithPamphlets(True, "C", RiversideAgency)
        Dim lakeshore = service.GetNutritionEducationTopicsWithPamphlets(True, "C", LakeshoreAgency)

        ' Category C for Riverside gives these three topics in this order.
        Assert.Equal({"Family Care Plan", "Child Nutrition", "Anemia Prevention"}, Names(riverside))
        Assert.Equal({"Eating Well Together"}, riverside(0).cNutritionEducationPamphletReadOnlyList.Select(Function(p) p.Name))
        Assert.Equal({"Snacks for Toddlers", "Tips for Picky Eaters"}, riverside(1).cNutritionEducationPamphletReadOnlyList.Select(Function(p) p.Name))
        ' Lakeshore keeps the same second topic but only one of its pamphlets, so filtering drops
        ' single pamphlets and not whole topics.
        Assert.Equal({"Snacks for Toddlers"}, lakeshore(1).cNutritionEducationPamphletReadOnlyList.Select(Function(p) p.Name))
    End Sub

    <Fact>
    Public Sub RetiredTopicsAndEntriesAreListedOnlyWhenAsked()
        Dim service As New NutritionService

        ' True leaves out the retired topic and the retired counseling point; False brings the
        ' retired topic back.
        Assert.DoesNotContain("Food Safety", Names(service.GetNutritionEducationTopics(True)))
        Assert.DoesNotContain("Diluting concentrate by the cup", PointNames(service.GetNutritionEducationTopics(True)))
        Assert.Contains("Food Safety", Names(service.GetNutritionEducationTopics(False)))
    End Sub

End Class
