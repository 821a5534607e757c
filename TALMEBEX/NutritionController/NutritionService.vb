Imports TALMEBEX.CodeController
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.NutritionController.Interface.BusinessEntities
Imports TALMEBEX.NutritionController.Interface.Services

Namespace NutritionController

    ''' <summary>
    ''' Serves the nutrition education catalogue from four files:
    ''' nutritiontopics.tsv (ID, Name, ActiveIn, InfantIn, ChildIn, PregnantIn, BreastfeedingIn,
    ''' NotBreastfeedingIn), nutritionsubtopics.tsv (ID, TopicID, Name, ActiveIn),
    ''' nutritioncounselingpoints.tsv (ID, SubTopicID, Name, ActiveIn) and nutritionpamphlets.tsv
    ''' (ID, TopicID, Name, ActiveIn, LA_ID: the one local agency that hands the pamphlet out,
    ''' blank for every agency). Entries keep the order of their file. A sub-topic left with no
    ''' counseling point after filtering is not listed.
    ''' </summary>
    Public Class NutritionService
        Implements INutritionService

        ''' <summary>
        ''' Subfolder handed to ReferenceDataFile with each file name; all four files are read from
        ''' it.
        ''' </summary>
        Private Const DataFolder As String = "NutritionController"

        ''' <summary>
        ''' One line of nutritiontopics.tsv. Its ID and ActiveIn are used only inside this class for
        ''' linking and filtering; the built topic objects do not carry them.
        ''' </summary>
        Private Class TopicRow
            Public ID As Guid
            Public Name As String
            Public ActiveIn As Boolean
            Public InfantIn As Boolean
            Public ChildIn As Boolean
            Public PregnantIn As Boolean
            Public BreastfeedingIn As Boolean
            Public NotBreastfeedingIn As Boolean
        End Class

        ''' <summary>
        ''' One line of the sub-topic, counseling-point or pamphlet file. ParentID comes from the
        ''' TopicID or SubTopicID column, so one shape serves all three, and LocalAgencyId is read
        ''' only for pamphlets.
        ''' </summary>
        Private Class EntryRow
            Public ID As Guid
            Public ParentID As Guid
            Public Name As String
            Public ActiveIn As Boolean
            Public LocalAgencyId As Guid?
        End Class

        ''' <summary>
        ''' Filled once by the constructor and only read afterwards. Every query filters these lists
        ''' again and builds new topic objects, so two calls never return the same objects.
        ''' </summary>
        Private ReadOnly _topics As New List(Of TopicRow)
        Private ReadOnly _subTopics As New List(Of EntryRow)
        Private ReadOnly _counselingPoints As New List(Of EntryRow)
        Private ReadOnly _pamphlets As New List(Of EntryRow)

        ''' <summary>
        ''' All four files are read here, once per service instance. Later queries never go back to
        ''' the files.
        ''' </summary>
        Public Sub New()
            Dim topics As New ReferenceDataFile(DataFolder, "nutritiontopics.tsv")
            For Each row As Dictionary(Of String, String) In topics.Rows
                ' The ID is taken with .Value, so a row where Identifier yields no value throws
                ' InvalidOperationException instead of being skipped.
                _topics.Add(New TopicRow With {.ID = topics.Identifier(row, "ID").Value, .Name = topics.Text(row, "Name"), _
                                               .ActiveIn = topics.Flag(row, "ActiveIn"), .InfantIn = topics.Flag(row, "InfantIn"), _
                                               .ChildIn = topics.Flag(row, "ChildIn"), .PregnantIn = topics.Flag(row, "PregnantIn"), _
                                               .BreastfeedingIn = topics.Flag(row, "BreastfeedingIn"), _
                                               .NotBreastfeedingIn = topics.Flag(row, "NotBreastfeedingIn")})
            Next
            ' Sub-topics link to topics and counseling points to sub-topics only by ID when topics
            ' are built, so the order of these three reads does not matter. Only the pamphlet file
            ' passes byAgency True.
            ReadEntries("nutritionsubtopics.tsv", "TopicID", False, _subTopics)
            ReadEntries("nutritioncounselingpoints.tsv", "SubTopicID", False, _counselingPoints)
            ReadEntries("nutritionpamphlets.tsv", "TopicID", True, _pamphlets)
        End Sub

        ''' <summary>
        ''' Appends one EntryRow per file row, in file order. parentColumn names the column that
        ''' becomes ParentID, and .Value on it throws for a row with no parent identifier.
        ''' </summary>
        Private Shared Sub ReadEntries(ByVal fileName As String, ByVal parentColumn As String, ByVal byAgency As Boolean, ByVal entries As List(Of EntryRow))
            Dim file As New ReferenceDataFile(DataFolder, fileName)
            For Each row As Dictionary(Of String, String) In file.Rows
                ' For pamphlets the nullable result of Identifier is kept as is. A row for which
                ' it gives no value is treated by the pamphlet filter in
                ' GetNutritionEducationTopicsWithPamphlets as handed out by every agency. The
                ' other files get Nothing without the LA_ID column being read.
                entries.Add(New EntryRow With {.ID = file.Identifier(row, "ID").Value, .ParentID = file.Identifier(row, parentColumn).Value, _
                                               .Name = file.Text(row, "Name"), .ActiveIn = file.Flag(row, "ActiveIn"), _
                                               .LocalAgencyId = If(byAgency, file.Identifier(row, "LA_ID"), Nothing)})
            Next
        End Sub

        ''' <summary>
        ''' One flag drives both levels: True drops retired topics and also retired sub-topics,
        ''' points and pamphlets.
        ''' </summary>
        Public Function GetNutritionEducationTopics(ByVal activeOnly As Boolean) As ClientList(Of cNutritionEducationTopicReadOnly) Implements INutritionService.GetNutritionEducationTopics
            Return GetNutritionEducationTopics(activeOnly, activeOnly)
        End Function

        ''' <summary>
        ''' No category or agency filter applies here, and a topic is listed even when it ends up
        ''' with no sub-topics or pamphlets. For example, (True, False) gives only active topics,
        ''' but with their retired entries under them.
        ''' </summary>
        Public Function GetNutritionEducationTopics(ByVal activeTopicsOnly As Boolean, ByVal activeEntriesOnly As Boolean) As ClientList(Of cNutritionEducationTopicReadOnly) Implements INutritionService.GetNutritionEducationTopics
            Dim result As New ClientList(Of cNutritionEducationTopicReadOnly)
            For Each topic As TopicRow In _topics
                If topic.ActiveIn OrElse Not activeTopicsOnly Then
                    result.Add(BuildTopic(topic, activeEntriesOnly, Function(pamphlet) True))
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' A topic is kept only if at least one sub-topic survives, and BuildTopic drops sub-topics
        ''' without points. So this keeps exactly the topics with at least one counseling point
        ''' passing activeOnly. Pamphlets are not filtered by agency here.
        ''' </summary>
        Public Function GetNutritionEducationTopicsWithCouselingPoints(ByVal activeOnly As Boolean, ByVal participantTypeCd As String) As ClientList(Of cNutritionEducationTopicReadOnly) Implements INutritionService.GetNutritionEducationTopicsWithCouselingPoints
            Dim result As New ClientList(Of cNutritionEducationTopicReadOnly)
            For Each topic As TopicRow In TopicsFor(activeOnly, participantTypeCd)
                Dim built As cNutritionEducationTopicReadOnly = BuildTopic(topic, activeOnly, Function(pamphlet) True)
                If built.cNutritionEducationSubTopicReadOnlyList.Count > 0 Then
                    result.Add(built)
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' A pamphlet passes if it has no agency, or if its agency equals localAgencyId. When
        ''' localAgencyId is Nothing, Equals is False for any pamphlet that has an agency, so only
        ''' every-agency pamphlets pass. A topic left with no pamphlet is dropped even if it has
        ''' counseling points.
        ''' </summary>
        Public Function GetNutritionEducationTopicsWithPamphlets(ByVal activeOnly As Boolean, ByVal participantTypeCd As String, ByVal localAgencyId As Guid?) As ClientList(Of cNutritionEducationTopicReadOnly) Implements INutritionService.GetNutritionEducationTopicsWithPamphlets
            Dim result As New ClientList(Of cNutritionEducationTopicReadOnly)
            For Each topic As TopicRow In TopicsFor(activeOnly, participantTypeCd)
                Dim built As cNutritionEducationTopicReadOnly = BuildTopic(topic, activeOnly, _
                    Function(pamphlet) Not pamphlet.LocalAgencyId.HasValue OrElse pamphlet.LocalAgencyId.Equals(localAgencyId))
                If built.cNutritionEducationPamphletReadOnlyList.Count > 0 Then
                    result.Add(built)
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' The topics taught to the participant category, matched trimmed and without regard to
        ''' case; an unknown or missing category has none.
        ''' </summary>
        Private Function TopicsFor(ByVal activeOnly As Boolean, ByVal participantTypeCd As String) As IEnumerable(Of TopicRow)
            ' Nothing becomes an empty string and reaches Case Else. For example, " b " becomes
            ' "B" and selects BreastfeedingIn.
            Dim category As String = If(participantTypeCd, String.Empty).Trim().ToUpperInvariant()
            Dim taughtTo As Func(Of TopicRow, Boolean)
            Select Case category
                Case "I"
                    taughtTo = Function(topic) topic.InfantIn
                Case "C"
                    taughtTo = Function(topic) topic.ChildIn
                Case "P"
                    taughtTo = Function(topic) topic.PregnantIn
                Case "B"
                    taughtTo = Function(topic) topic.BreastfeedingIn
                Case "N"
                    taughtTo = Function(topic) topic.NotBreastfeedingIn
                ' Returning here means taughtTo is never called unassigned. Both callers then loop
                ' over nothing and return an empty list.
                Case Else
                    Return Enumerable.Empty(Of TopicRow)()
            End Select
            ' A lazy query over _topics in file order, evaluated by the caller's For Each.
            Return _topics.Where(Function(topic) (topic.ActiveIn OrElse Not activeOnly) AndAlso taughtTo(topic))
        End Function

        ''' <summary>
        ''' A new topic object with its sub-topics, points and the pamphlets that pass
        ''' pamphletFilter.
        ''' </summary>
        Private Function BuildTopic(ByVal topic As TopicRow, ByVal activeEntriesOnly As Boolean, ByVal pamphletFilter As Func(Of EntryRow, Boolean)) As cNutritionEducationTopicReadOnly
            ' Only the name and category flags are copied from the row.
            Dim built As New cNutritionEducationTopicReadOnly(topic.Name, topic.InfantIn, topic.ChildIn, topic.PregnantIn, topic.BreastfeedingIn, topic.NotBreastfeedingIn)
            ' Sub-topics and their points each pass the same activeEntriesOnly test. For example,
            ' an active sub-topic whose two points are both retired is dropped when
            ' activeEntriesOnly is True, but kept with both points when it is False.
            For Each subTopic As EntryRow In InUse(_subTopics, topic.ID, activeEntriesOnly)
                Dim builtSubTopic As New cNutritionEducationSubTopicReadOnly(subTopic.Name)
                For Each point As EntryRow In InUse(_counselingPoints, subTopic.ID, activeEntriesOnly)
                    builtSubTopic.cNutritionEducationCounselingPointReadOnlyList.Add(New cNutritionEducationCounselingPointReadOnly(point.ID, point.Name))
                Next
                If builtSubTopic.cNutritionEducationCounselingPointReadOnlyList.Count > 0 Then
                    built.cNutritionEducationSubTopicReadOnlyList.Add(builtSubTopic)
                End If
            Next
            ' Pamphlets are matched on the topic's ID and the active test first, then on
            ' pamphletFilter. The callers that pass a filter returning True keep every pamphlet
            ' that passes the active test.
            For Each pamphlet As EntryRow In InUse(_pamphlets, topic.ID, activeEntriesOnly)
                If pamphletFilter(pamphlet) Then
                    built.cNutritionEducationPamphletReadOnlyList.Add(New cNutritionEducationPamphletReadOnly(pamphlet.ID, pamphlet.Name))
                End If
            Next
            Return built
        End Function

        ''' <summary>
        ''' Scans the whole list for each parent and keeps file order. An entry whose ParentID
        ''' matches no topic or sub-topic is never reached by any query.
        ''' </summary>
        Private Shared Function InUse(ByVal entries As List(Of EntryRow), ByVal parentId As Guid, ByVal activeOnly As Boolean) As IEnumerable(Of EntryRow)
            Return entries.Where(Function(entry) entry.ParentID = parentId AndAlso (entry.ActiveIn OrElse Not activeOnly))
        End Function

    End Class

End Namespace
