' Drives a dialog that copies one family member's current completed nutrition education records
' onto other participants in the same benefit family. The source is always the first participant
' in that family member's participant list. When the view is ready, the presenter takes the record
' held in work item state under "Ntreduobj", and that record's date sets the category shown for
' infants in the participant list. The copy rebuilds each current record for every chosen
' participant, keeping only counseling points and pamphlets whose topic fits that participant,
' then stores in root work item state whether anything was left out.
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.NutritionController.Interface
Public Class CopyCompletedNtrnEduPresenter
    Inherits Infrastructure.Interface.Presenter(Of ICopyCompletedNtrnEdu)


    ''' <summary>
    ''' Filled by the injected NutritionService property and used for every topic and pamphlet
    ''' lookup, so it is Nothing until injection has run.
    ''' </summary>
    Private _nutritionService As TALMEBEX.NutritionController.Interface.Services.INutritionService
    Private _datamodule As TALMEBEX.ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService
    Public _userLoginService As LoginController.Interface.Services.ILoginService

    ''' <summary>
    ''' May stay Nothing if the state key is absent, in which case CurrentParticipants shows each
    ''' participant's plain Category.
    ''' </summary>
    Dim _nutritionedu As ClinicServicesDataModule.Interface.BusinessEntities.cCompletedNtrEd


    Public Overrides Sub OnViewReady()

        MyBase.OnViewReady()
        ' CType returns Nothing for a missing key but throws if the state holds an object of
        ' another type.
        _nutritionedu = CType(WorkItem.State("Ntreduobj"), ClinicServicesDataModule.Interface.BusinessEntities.cCompletedNtrEd)

    End Sub

    <ServiceDependency()> _
 Public WriteOnly Property UserLoginService() As LoginController.Interface.Services.ILoginService
        Set(ByVal value As LoginController.Interface.Services.ILoginService)
            _userLoginService = value
        End Set
    End Property

    ''' <summary>
    ''' The data module comes through constructor injection, so it is set before any injected
    ''' property; every family, member and participant read in this class goes through it.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal dataModule As TALMEBEX.ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService)

        _datamodule = dataModule
    End Sub

    <ServiceDependency()> _
Public WriteOnly Property NutritionService() As NutritionController.Interface.Services.INutritionService
        Set(ByVal value As NutritionController.Interface.Services.INutritionService)
            _nutritionService = value
        End Set
    End Property

    Public ReadOnly Property Data() As ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamily
        Get
            Return _datamodule.BenefitFamily
        End Get
    End Property

    Public ReadOnly Property FamilyMember() As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember

        Get
            Return _datamodule.CurrentFamilyMember
        End Get
    End Property

    ''' <summary>
    ''' Default property giving the active topic catalogue with its subtopics, counseling points and
    ''' pamphlets, which CopyCompletedNtrEdus searches. It returns an empty list when the data
    ''' module has no current participant or that participant has no type, and then the copy matches
    ''' nothing.
    ''' </summary>
    Default Public ReadOnly Property NutritionEducationTopicsActive(ByVal partType As String) As List(Of NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly)
        Get
            Dim list As New List(Of NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly)
            If _datamodule.CurrentParticipant IsNot Nothing AndAlso _
                       _datamodule.CurrentParticipant.CurrentParticipantType IsNot Nothing Then
                list = _nutritionService.GetNutritionEducationTopics(True, True)
            End If

            Return list
        End Get
    End Property
    Public ReadOnly Property NutritionPamphletsActive(ByVal partType As String) As List(Of NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly)
        Get
            Dim list As List(Of NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly)
            Dim newlist As New List(Of NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly)
            If _datamodule.CurrentParticipant IsNot Nothing AndAlso _
                     _datamodule.CurrentParticipant.CurrentParticipantType IsNot Nothing Then
                ' A Nothing partType would throw here once a current participant with a type
                ' exists, because Trim is called on it before the lookup.
                list = _nutritionService.GetNutritionEducationTopicsWithPamphlets(True, partType.Trim.ToUpper, _datamodule.BenefitFamily.LocalAgencyId)
            Else
                list = newlist
            End If
            Return list
        End Get

    End Property
    Public ReadOnly Property CurrentParticipants() As Infrastructure.Interface.BusinessEntities.ClientList(Of ClinicServicesDataModule.Interface.BusinessEntities.cParticipant)
        Get
            Dim list As New Infrastructure.Interface.BusinessEntities.ClientList(Of ClinicServicesDataModule.Interface.BusinessEntities.cParticipant)
            For Each part As ClinicServicesDataModule.Interface.BusinessEntities.cParticipant In Data.CurrentParticipants
                ' Needs the family member to have at least one participant, since Item(0) is the
                ' copy source and is excluded from the targets along with inactive participants.
                If part.ID <> FamilyMember.cParticipantList.Item(0).ID AndAlso part.IsActiveStatus Then
                    list.Add(part)
                End If
            Next
            For Each par As ClinicServicesDataModule.Interface.BusinessEntities.cParticipant In list
                If par.IsInfant AndAlso _nutritionedu IsNot Nothing Then
                    ' For example, if the certification category at the record's recorded date
                    ' comes back empty or "Infant", the infant is shown as "Infant"; any other
                    ' value shows "Child".
                    Dim certCategory As String = par.DisplayCertificationCategory(_nutritionedu.RecordedDt.DateTime)
                    If String.IsNullOrEmpty(certCategory) OrElse certCategory.Equals("Infant") Then
                        par.DisplayCategory = "Infant"
                    Else
                        par.DisplayCategory = "Child"
                    End If
                Else
                    par.DisplayCategory = par.Category
                End If
            Next
            ' Sorts ascending on the member named by the string, so renaming that member would
            ' break the sort without a compile error.
            list.SortList("SortParticipantData", System.ComponentModel.ListSortDirection.Ascending)
            Return list
        End Get
    End Property

    Public Sub CopyCompletedNtrEdus(ByVal selectedList As Infrastructure.Interface.BusinessEntities.ClientList(Of ClinicServicesDataModule.Interface.BusinessEntities.cParticipant))
        ' The same first participant that CurrentParticipants excludes supplies the records to
        ' copy.
        Dim compList As Infrastructure.Interface.BusinessEntities.ClientList(Of ClinicServicesDataModule.Interface.BusinessEntities.cCompletedNtrEd) = FamilyMember.cParticipantList.Item(0).cCompletedNtrEdList
        ' Starts True and turns False only when an item matches the catalogue but its topic does
        ' not fit the target participant.
        Dim iscopycomplete As Boolean = True
        For Each part As ClinicServicesDataModule.Interface.BusinessEntities.cParticipant In selectedList
            For Each comped As ClinicServicesDataModule.Interface.BusinessEntities.cCompletedNtrEd In compList
                If comped.Current Then
                    ' The new record belongs to the target participant, and its ID becomes the
                    ' parent ID of every counseling point and pamphlet copied below.
                    Dim newcp As New ClinicServicesDataModule.Interface.BusinessEntities.cCompletedNtrEd(True, part.ID)
                    newcp.LA_ID = _datamodule.BenefitFamily.LocalAgencyId
                    ' Participants without a current type get nothing copied and leave the
                    ' completeness flag unchanged.
                    If Not part.CurrentParticipantType Is Nothing Then
                        Dim ntrtopicslist As List(Of NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly) = Me.NutritionEducationTopicsActive(part.CurrentParticipantType.ParticipantTypeCD.Trim.ToUpper)
                        For Each copoint As ClinicServicesDataModule.Interface.BusinessEntities.cParticipantCounselingPoint In comped.cParticipantCounselingPointList
                            If ntrtopicslist.Count > 0 Then
                                For Each ntrtop As NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly In ntrtopicslist
                                    If ntrtop.cNutritionEducationSubTopicReadOnlyList.Count > 0 Then
                                        For Each ntrsubtop As NutritionController.Interface.BusinessEntities.cNutritionEducationSubTopicReadOnly In ntrtop.cNutritionEducationSubTopicReadOnlyList
                                            If ntrsubtop.cNutritionEducationCounselingPointReadOnlyList.Count > 0 Then
                                                For Each namecp As NutritionController.Interface.BusinessEntities.cNutritionEducationCounselingPointReadOnly In ntrsubtop.cNutritionEducationCounselingPointReadOnlyList

                                                    ' Counseling points are matched by ID at the deepest
                                                    ' level, topic then subtopic then point, and the fit
                                                    ' check is done against the enclosing topic.
                                                    If copoint.NECP_ID = namecp.ID Then
                                                        If IsTopicSelected(part, ntrtop) Then
                                                            Dim pcp As New ClinicServicesDataModule.Interface.BusinessEntities.cParticipantCounselingPoint(True, newcp.ID, copoint.NECP_ID)
                                                            newcp.cParticipantCounselingPointList.Add(pcp)
                                                        Else
                                                            iscopycomplete = False
                                                        End If

                                                    End If
                                                Next
                                            End If

                                        Next
                                    End If
                                Next
                            End If

                        Next

                        For Each pamph As ClinicServicesDataModule.Interface.BusinessEntities.cParticipantPamphlet In comped.cParticipantPamphletList
                            If ntrtopicslist.Count > 0 Then
                                For Each ntrtop As NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly In ntrtopicslist

                                    If ntrtop.cNutritionEducationPamphletReadOnlyList.Count > 0 Then
                                        For Each ntrpam As NutritionController.Interface.BusinessEntities.cNutritionEducationPamphletReadOnly In ntrtop.cNutritionEducationPamphletReadOnlyList
                                            ' Pamphlets hang directly off the topic, so matching
                                            ' skips the subtopic level used for counseling points.
                                            If ntrpam.ID = pamph.NEP_ID Then
                                                If IsTopicSelected(part, ntrtop) Then
                                                    Dim ppamp As New ClinicServicesDataModule.Interface.BusinessEntities.cParticipantPamphlet(True, newcp.ID, pamph.NEP_ID)
                                                    newcp.cParticipantPamphletList.Add(ppamp)
                                                Else
                                                    iscopycomplete = False
                                                End If

                                            End If

                                        Next
                                    End If

                                Next
                            End If
                        Next

                        If Not newcp Is Nothing Then
                            ' A rebuilt record is added only if at least one point or pamphlet
                            ' survived the topic check, so a record with nothing applicable is
                            ' dropped.
                            If newcp.cParticipantCounselingPointList.Count > 0 OrElse newcp.cParticipantPamphletList.Count > 0 Then
                                part.cCompletedNtrEdList.Add(newcp)
                            End If

                        End If

                    End If

                End If
            Next
        Next
        ' Written to the root work item so code outside this work item can read the result. For
        ' example, a pamphlet under a pregnancy-only topic copied to a child sets this to False.
        WorkItem.RootWorkItem.State("NutritionCopy") = iscopycomplete

    End Sub

    Private Function IsTopicSelected(ByVal part As ClinicServicesDataModule.Interface.BusinessEntities.cParticipant, ByVal topic As NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly) As Boolean
        '' this functions checks if topic is applicable to the participant
        Dim ischecked As Boolean = False
        Dim applies As Boolean = True
        ' Because applies is always True, each test reduces to the participant flag and the topic
        ' flag both being true. For example, a child participant with a topic that has ChildIn set
        ' but not InfantIn fails the first test and passes the second.
        If applies = (part.IsInfant AndAlso topic.InfantIn) Then
            ischecked = True
        ElseIf (applies = (part.IsChild AndAlso topic.ChildIn)) Then
            ischecked = True
        ElseIf (applies = (part.IsPregnant AndAlso topic.PregnantIn)) Then
            ischecked = True
        ElseIf (applies = (part.IsBreastfeeding AndAlso topic.BreastfeedingIn)) Then
            ischecked = True
        ElseIf (applies = (part.IsNotBreastfeeding AndAlso topic.NotBreastfeedingIn)) Then
            ischecked = True
        End If
        Return ischecked
    End Function
    Public Sub OnCloseView()

        ' The view is closed and disposed before the presenter disposes itself, so View is still
        ' reachable when the dispose check runs.
        CloseView()
        If TypeOf (View) Is IDisposable Then
            DirectCast(Me.View, IDisposable).Dispose()
        End If
        Dispose()
    End Sub

    ''' <summary>
    ''' The Boolean in the event arguments is not read; any call closes and disposes the view.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As Infrastructure.Interface.EventArgs(Of Boolean))
        OnCloseView()
    End Sub

End Class
