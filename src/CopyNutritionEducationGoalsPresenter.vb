' Builds new care plans from an existing nutrition plan that another screen places in the work
' item state, copying its three goals either to each selected participant or once to the family.
' OnViewReady must run before CopyGoals or CurrentParticipants: it reads the level type from the
' shared state and stores the source plan in _copypart or _copyfamily. At individual level,
' CopyGoals fills each new plan's summaries through the Create helpers, which read the
' participant's own records and resolve names through the injected nutrition, code, risk and
' organization services. The only state kept between calls is the lazily loaded organization list
' and the topic list that each counseling compile overwrites. New plans are only appended to
' in-memory lists and are not saved here.
Imports TALMEBEX.Infrastructure.Interface
Imports System.Text
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.NutritionController.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.OrganizationController.Interface.Services
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.RiskController.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
''' <summary>
''' Presenter for copying nutrition goals. At individual level it copies one participant's three
''' goals into new plans for the selected participants and fills in the summaries. At family level
''' it copies the family goals into one new family plan.
''' </summary>
Public Class CopyNutritionEducationGoalsPresenter
    Inherits Presenter(Of ICopyNutritionEducationGoals)

    Private _strErrorMsg As New StringBuilder

    ''' <summary>
    ''' Source of the current benefit family and family member. It is set once in the constructor,
    ''' and every Data and FamilyMember read goes back through it.
    ''' </summary>
    Private _datamodule As IClinicServicesDataModuleService
    Private _systemParmService As ISystemParameterService
    Private _nutritionService As INutritionService
    ''' <summary>
    ''' Replaced with a fresh service result each time CompileNutritionEducationData runs, so its
    ''' starting empty list is only read if nothing has been compiled yet.
    ''' </summary>
    Private _nutritionEdTopics As New ClientList(Of NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly)
    ''' <summary>
    ''' Filled on the first OrganizationName call and then reused for the rest of this presenter's
    ''' life.
    ''' </summary>
    Private _orgList As ClientList(Of OrganizationController.Interface.BusinessEntities.cOrganizationReadOnly)
    Private _nutritionEduPamphletsService As SystemAdminCSProxyService.ISystemAdminClinicService
    Private _translator As IEntityTranslatorService
    Private _codeService As ICodeService
    Private _coderiskService As IRiskService
    Private _orgService As IOrganizationService

    ''' <summary>
    ''' Source plan at individual level. Its goals are copied, and its RecordedDt sets infant
    ''' display categories. It is set only by OnViewReady when the level is Individual and otherwise
    ''' stays Nothing.
    ''' </summary>
    Private _copypart As cParticipantCarePlan
    ''' <summary>
    ''' Source plan at family level. It is set only by OnViewReady when the level is Family and
    ''' otherwise stays Nothing.
    ''' </summary>
    Private _copyfamily As cFamilyCarePlan

    ''' <summary>
    ''' Mirrors the level type from the shared work item state onto the view and picks the source
    ''' plan stored under "craeteobj". DirectCast throws InvalidCastException if that object is not
    ''' the plan type for the level. If the level is neither Individual nor Family, both source
    ''' fields stay Nothing.
    ''' </summary>
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        If WorkItem.State(StateName.LevelType) = StateName.Individual Then
            View.LevelType = StateName.Individual
            _copypart = DirectCast(WorkItem.State.Item("craeteobj"), cParticipantCarePlan)
        ElseIf WorkItem.State(StateName.LevelType) = StateName.Family Then
            View.LevelType = StateName.Family
            _copyfamily = DirectCast(WorkItem.State.Item("craeteobj"), cFamilyCarePlan)
        End If
    End Sub
    ''' <summary>
    ''' CompositeUI supplies these two services when it builds the presenter. The remaining services
    ''' arrive afterward through the write-only ServiceDependency properties below.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal dataModule As IClinicServicesDataModuleService, <ServiceDependency()> ByVal translator As IEntityTranslatorService)
        _datamodule = dataModule
        _translator = translator
    End Sub
    ''' <summary>
    ''' Each write-only property below is a property-injection point. The container calls the
    ''' setter, and the value is kept in a private field that the helper methods use later.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property NutritionService() As INutritionService
        Set(ByVal value As INutritionService)
            _nutritionService = value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property NutritionEduPamphletsService() As SystemAdminCSProxyService.ISystemAdminClinicService
        Set(ByVal value As SystemAdminCSProxyService.ISystemAdminClinicService)
            _nutritionEduPamphletsService = value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property CodeService() As ICodeService
        Set(ByVal value As ICodeService)
            _codeService = value
        End Set
    End Property
    ''' <summary>
    ''' Stores into _loginService, which is declared further down the class. GetUserId depends on
    ''' it.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property LoginService() As ILoginService
        Set(ByVal value As ILoginService)
            _loginService = value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property RiskService() As IRiskService
        Set(ByVal value As IRiskService)
            _coderiskService = value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property OrgService() As IOrganizationService
        Set(ByVal value As IOrganizationService)
            _orgService = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the staff ID from the login service. CopyGoals calls it twice per new plan, once for
    ''' the insert staff ID and once for the modify staff ID.
    ''' </summary>
    Public Function GetUserId() As Guid
        Return _loginService.GetStfpID
    End Function
    ''' <summary>
    ''' Passes the data module's BenefitFamily straight through, so it always reflects the family
    ''' the module currently holds.
    ''' </summary>
    Public ReadOnly Property Data() As cBenefitFamily
        Get
            Return _datamodule.BenefitFamily
        End Get
    End Property
    Public ReadOnly Property FamilyMember() As cFamilyMember
        Get
            Return _datamodule.CurrentFamilyMember
        End Get
    End Property
    ''' <summary>
    ''' Builds a new list on every read. At individual level it leaves out the participant whose ID
    ''' matches the first entry in the current family member's participant list, which is the plan's
    ''' owner. At family level it takes all current participants. It also writes DisplayCategory
    ''' onto the shared participant objects, so other holders of those objects see the change.
    ''' </summary>
    Public ReadOnly Property CurrentParticipants() As ClientList(Of cParticipant)
        Get
            Dim currentFamilyMembers As New ClientList(Of cParticipant)
            If WorkItem.State(StateName.LevelType) = StateName.Individual Then
                For Each eachparticipant As cParticipant In Data.CurrentParticipants
                    ' When FamilyMember is Nothing or has no participants, no one is added, and
                    ' the individual-level list comes back empty.
                    If FamilyMember IsNot Nothing AndAlso FamilyMember.cParticipantList.Count > 0 Then
                        If eachparticipant.ID <> FamilyMember.cParticipantList(0).ID Then
                            currentFamilyMembers.Add(eachparticipant)
                        End If
                    End If
                Next
            Else
                If Data.CurrentParticipants.Count > 0 Then
                    currentFamilyMembers.AddRange(Data.CurrentParticipants)
                End If
            End If
            For Each eachparticipant As cParticipant In currentFamilyMembers
                ' Only an infant is reclassified, and only when a source participant plan is set.
                ' Its certification category at the source plan's RecordedDt decides the label: an
                ' empty value or "Infant" gives "Infant", and any other value gives "Child". At
                ' family level _copypart is Nothing, so every participant just gets its Category.
                If eachparticipant.IsInfant AndAlso _copypart IsNot Nothing Then
                    Dim val As String = eachparticipant.DisplayCertificationCategory(_copypart.RecordedDt.DateTime)
                    If String.IsNullOrEmpty(val) OrElse val.Equals("Infant") Then
                        eachparticipant.DisplayCategory = "Infant"
                    Else
                        eachparticipant.DisplayCategory = "Child"
                    End If
                Else
                    eachparticipant.DisplayCategory = eachparticipant.Category
                End If
            Next
            ' SortList takes the sort key as a property name string, so renaming
            ' SortParticipantData on cParticipant would break this ordering without a compile
            ' error.
            currentFamilyMembers.SortList("SortParticipantData", ComponentModel.ListSortDirection.Ascending)
            Return currentFamilyMembers
        End Get
    End Property
    Private _loginService As ILoginService

    ''' <summary>
    ''' Private store behind OrganizationName's lazy load. Nothing is fetched until the first
    ''' referral that has an organization needs a name.
    ''' </summary>
    Private Property OrgList() As ClientList(Of OrganizationController.Interface.BusinessEntities.cOrganizationReadOnly)
        Get
            Return _orgList
        End Get
        Set(ByVal value As ClientList(Of OrganizationController.Interface.BusinessEntities.cOrganizationReadOnly))
            _orgList = value
        End Set
    End Property
    ''' <summary>
    ''' Acts only on entries whose SelectedForCopying is True, so unselected entries in the list are
    ''' ignored. Each new plan is appended to an in-memory list for the caller to save. At
    ''' individual level it needs _copypart, so OnViewReady must have run with the Individual level
    ''' first.
    ''' </summary>
    Public Sub CopyGoals(ByVal selectedList As ClientList(Of cParticipant))
        For Each part As cParticipant In selectedList
            If part.SelectedForCopying Then
                If WorkItem.State(StateName.LevelType) = StateName.Individual Then
                    ' The new plan is tied to the participant's ID. Its summaries come from that
                    ' participant's own records, while only the goals come from the source plan.
                    Dim participantCarePlan As New cParticipantCarePlan(True, part.ID)
                    participantCarePlan.InsertDt = DateTime.UtcNow
                    participantCarePlan.InsertStfpID = GetUserId()
                    participantCarePlan.ModifyStfpID = GetUserId()
                    ' The summaries are built before the new plan is added to the participant's
                    ' list. CreateSubjective sorts that list by InsertDt and takes the newest
                    ' plan, so adding the new plan first would make it the newest and its goals
                    ' would be read instead of the previous plan's.
                    participantCarePlan.SSystemSupplied = CreateSubjective(part)
                    participantCarePlan.OSystemSupplied = CreateObjective(part)
                    participantCarePlan.ASystemSupplied = CreateAssessment(part)
                    participantCarePlan.CounselingPoint = CreateTopics(part)
                    participantCarePlan.Pamphlet = CreatePamphlets(part)
                    participantCarePlan.Referral = CreateReferrals(part)
                    ' Only the goal texts are copied from the source plan. No other field of the
                    ' source plan is carried over.
                    participantCarePlan.Goal1 = _copypart.Goal1
                    participantCarePlan.Goal2 = _copypart.Goal2
                    participantCarePlan.Goal3 = _copypart.Goal3
                    part.cParticipantCarePlanList.Add(participantCarePlan)
                ElseIf WorkItem.State(StateName.LevelType) = StateName.Family Then
                    ' The first selected participant adds the family plan under the family ID and
                    ' the loop ends, so selecting three members still adds one family plan. Only
                    ' the goals are copied at this level; no summaries are built.
                    Dim carePlan As New cFamilyCarePlan(True, _datamodule.BenefitFamily.ID)
                    ' The family plan gets the same insert time and staff stamping as an
                    ' individual plan.
                    carePlan.InsertDt = DateTime.UtcNow
                    carePlan.InsertStfpID = GetUserId()
                    carePlan.ModifyStfpID = GetUserId()
                    carePlan.Goal1 = _copyfamily.Goal1
                    carePlan.Goal2 = _copyfamily.Goal2
                    carePlan.Goal3 = _copyfamily.Goal3
                    ' Appends the plan to the benefit family's list rather than to any
                    ' participant.
                    _datamodule.BenefitFamily.cFamilyCarePlanList.Add(carePlan)
                    Exit For
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Starts with a "Previous Goals" line built from the participant's newest plan, then adds the
    ''' free-text interview notes for the participant's category. The list is sorted descending by
    ''' InsertDt, and the loop exits after one pass, so only the newest plan is used. That sort also
    ''' reorders the participant's own list in place. If there are no previous plans, the text
    ''' starts directly with the interview notes.
    ''' </summary>
    Private Function CreateSubjective(ByVal part As cParticipant) As String
        Dim val As String = String.Empty
        part.cParticipantCarePlanList.SortList("InsertDt", ComponentModel.ListSortDirection.Descending)
        Dim precpplan As cParticipantCarePlan
        For Each precpplan In part.cParticipantCarePlanList
            Dim dt As DateTimeOffset = precpplan.RecordedDt
            ' Assigns rather than appends, but the loop runs only once, so the text starts as the
            ' plan's RecordedDt formatted as MM/dd/yyyy, followed by the label.
            val = dt.ToString("MM/dd/yyyy") + " Previous Goals: "
            ' In VB, a String compared with Nothing is compared as an empty string, so this test
            ' skips goals that are null as well as empty.
            If precpplan.Goal1 <> Nothing AndAlso precpplan.Goal1 <> String.Empty Then
                val &= precpplan.Goal1
            End If
            If precpplan.Goal2 <> Nothing AndAlso precpplan.Goal2 <> String.Empty Then
                val &= vbCrLf & precpplan.Goal2 & ","
            End If
            If precpplan.Goal3 <> Nothing AndAlso precpplan.Goal3 <> String.Empty Then
                val &= vbCrLf & precpplan.Goal3 & ","
            End If
            ' TrimEnd removes only the commas at the very end. With goals "A", "B" and "C", the
            ' text is "A", then CRLF "B,", then CRLF "C," and the final comma is dropped, leaving
            ' "A" CRLF "B," CRLF "C".
            val = val.TrimEnd(","c)
            val &= vbCrLf
            Exit For
        Next

        ' Select Case True runs only the first case whose condition is True, checked in the order
        ' pregnant, postpartum or breastfeeding, infant, child. Each case appends the non-empty
        ' text boxes of that category's current interview in a fixed order, each followed by CRLF.
        ' A missing interview adds nothing.
        Select Case True
            Case True = part.IsPregnant
                If part.CurrentInterviewPregnant IsNot Nothing Then
                    ' BFInterestIn is nullable. A null value leaves the whole "Interest in BF"
                    ' line out, True writes Yes, and False writes No.
                    If part.CurrentInterviewPregnant.BFInterestIn IsNot Nothing Then
                        val &= "Interest in BF: "
                        If part.CurrentInterviewPregnant.BFInterestIn = True Then
                            val &= "Yes"
                        Else
                            val &= "No"
                        End If
                        val &= vbCrLf
                    End If
                    If String.IsNullOrEmpty(part.CurrentInterviewPregnant.HealthMedicalTextbox1) = False Then val &= part.CurrentInterviewPregnant.HealthMedicalTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPregnant.HealthMedicalTextbox2) = False Then val &= part.CurrentInterviewPregnant.HealthMedicalTextbox2 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPregnant.NutritionPracticesTextbox1) = False Then val &= part.CurrentInterviewPregnant.NutritionPracticesTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPregnant.NutritionPracticesTextbox2) = False Then val &= part.CurrentInterviewPregnant.NutritionPracticesTextbox2 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPregnant.LifeStyleTextbox1) = False Then val &= part.CurrentInterviewPregnant.LifeStyleTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPregnant.BFPreparationTextbox1) = False Then val &= part.CurrentInterviewPregnant.BFPreparationTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPregnant.BFPreparationTextbox2) = False Then val &= part.CurrentInterviewPregnant.BFPreparationTextbox2 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPregnant.SocialEnvironmentTextbox1) = False Then val &= part.CurrentInterviewPregnant.SocialEnvironmentTextbox1 & vbCrLf
                End If
            Case True = part.IsNotBreastfeeding OrElse True = part.IsBreastfeeding
                ' Postpartum and breastfeeding participants share one interview type, so both
                ' statuses read the same PPBF text boxes.
                If part.CurrentInterviewPPBF IsNot Nothing Then
                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.BFSupportTextbox1) = False Then val &= part.CurrentInterviewPPBF.BFSupportTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.BFSupportTextbox2) = False Then val &= part.CurrentInterviewPPBF.BFSupportTextbox2 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.BFSupportTextbox3) = False Then val &= part.CurrentInterviewPPBF.BFSupportTextbox3 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.BFSupportTextbox4) = False Then val &= part.CurrentInterviewPPBF.BFSupportTextbox4 & vbCrLf

                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.HealthMedicalTextbox1) = False Then val &= part.CurrentInterviewPPBF.HealthMedicalTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.HealthMedicalTextbox2) = False Then val &= part.CurrentInterviewPPBF.HealthMedicalTextbox2 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.HealthMedicalTextbox3) = False Then val &= part.CurrentInterviewPPBF.HealthMedicalTextbox3 & vbCrLf

                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.NutritionPracticesTextbox1) = False Then val &= part.CurrentInterviewPPBF.NutritionPracticesTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.NutritionPracticesTextbox2) = False Then val &= part.CurrentInterviewPPBF.NutritionPracticesTextbox2 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.NutritionPracticesTextbox3) = False Then val &= part.CurrentInterviewPPBF.NutritionPracticesTextbox3 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.NutritionPracticesTextbox4) = False Then val &= part.CurrentInterviewPPBF.NutritionPracticesTextbox4 & vbCrLf

                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.LifeStyleTextbox1) = False Then val &= part.CurrentInterviewPPBF.LifeStyleTextbox1 & vbCrLf

                    If String.IsNullOrEmpty(part.CurrentInterviewPPBF.SocialEnvironmentTextbox1) = False Then val &= part.CurrentInterviewPPBF.SocialEnvironmentTextbox1 & vbCrLf
                End If
            Case True = part.IsInfant
                If part.CurrentInterviewInfant IsNot Nothing Then

                    If String.IsNullOrEmpty(part.CurrentInterviewInfant.NutritionPracticesTextbox1) = False Then val &= part.CurrentInterviewInfant.NutritionPracticesTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewInfant.NutritionPracticesTextbox2) = False Then val &= part.CurrentInterviewInfant.NutritionPracticesTextbox2 & vbCrLf

                    If String.IsNullOrEmpty(part.CurrentInterviewInfant.HealthMedicalTextbox1) = False Then val &= part.CurrentInterviewInfant.HealthMedicalTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewInfant.OralHealthTextbox1) = False Then val &= part.CurrentInterviewInfant.OralHealthTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewInfant.LifeStyleTextbox1) = False Then val &= part.CurrentInterviewInfant.LifeStyleTextbox1 & vbCrLf
                End If
            Case True = part.IsChild
                If part.CurrentInterviewChild IsNot Nothing Then

                    If String.IsNullOrEmpty(part.CurrentInterviewChild.HealthMedicalTextbox1) = False Then val &= part.CurrentInterviewChild.HealthMedicalTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewChild.OralHealthTextbox1) = False Then val &= part.CurrentInterviewChild.OralHealthTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewChild.LifeStyleTextbox1) = False Then val &= part.CurrentInterviewChild.LifeStyleTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewChild.NutritionPracticesTextbox1) = False Then val &= part.CurrentInterviewChild.NutritionPracticesTextbox1 & vbCrLf
                    If String.IsNullOrEmpty(part.CurrentInterviewChild.NutritionPracticesTextbox2) = False Then val &= part.CurrentInterviewChild.NutritionPracticesTextbox2 & vbCrLf

                    If String.IsNullOrEmpty(part.CurrentInterviewChild.SocialEnvironmentTextbox1) = False Then val &= part.CurrentInterviewChild.SocialEnvironmentTextbox1 & vbCrLf
                End If
        End Select
        Return val
    End Function
    ''' <summary>
    ''' Builds the measurement summary for the participant's category, again taking only the first
    ''' matching case. For pregnant, postpartum and child participants, blood work and
    ''' anthropometric values appear only when the validity checks say they were recorded under a
    ''' compatible participant type. The infant case prints them without that check. A participant
    ''' that matches no case gets an empty string.
    ''' </summary>
    Private Function CreateObjective(ByVal part As cParticipant) As String
        Dim val As String = String.Empty
        Select Case True
            Case True = part.IsPregnant
                val &= "Participant Category: Pregnant" & vbCrLf
                val &= "Age: " & part.AgeInYears.ToString & " y" & vbCrLf
                If part.CurrentBloodWork IsNot Nothing AndAlso BloodworkIsStillValid(part, part.CurrentBloodWork) Then
                    ' Math.Round with 2 places trims the stored value for display, so 11.456
                    ' prints as 11.46. The recorded date is repeated on both the hematocrit and
                    ' hemoglobin lines.
                    If part.CurrentBloodWork.Hematocrit IsNot Nothing Then val &= "Hct: " & Math.Round(part.CurrentBloodWork.Hematocrit.Value, 2).ToString & " Recorded On: " & part.CurrentBloodWork.RecordedDt.ToString("MM/dd/yyyy") & vbCrLf
                    If part.CurrentBloodWork.Hemoglobin IsNot Nothing Then val &= "Hgb: " & Math.Round(part.CurrentBloodWork.Hemoglobin.Value, 2).ToString & " Recorded On: " & part.CurrentBloodWork.RecordedDt.ToString("MM/dd/yyyy") & vbCrLf
                End If
                If part.CurrentPregnancy IsNot Nothing Then
                    If part.CurrentPregnancy.PrepregnancyWtLB IsNot Nothing Then
                        ' The "##0" format rounds to a whole number, so 132.6 prints as "133".
                        val &= "Pre-pregnancy Weight: " & part.CurrentPregnancy.PrepregnancyWtLB.Value.ToString("##0") & " lbs" & vbCrLf
                    End If


                    If part.CurrentPregnancy.PrePregnancyBMI IsNot Nothing Then
                        val &= "Pre-pregnancy BMI: " & part.CurrentPregnancy.PrePregnancyBMI.Value.ToString & vbCrLf
                    End If

                End If

                If part.CurrentAnthro IsNot Nothing AndAlso AnthroIsStillValid(part, part.CurrentAnthro) Then
                    ' CDec of ToString turns the nullable measurement into a plain Decimal for
                    ' ConvertDecimaltoFraction. The measurement date printed here is CollectedDt,
                    ' unlike the postpartum weight line, which prints RecordedDtString.
                    If part.CurrentAnthro.HeightInches IsNot Nothing Then val &= "Height: " & part.CurrentAnthro.ConvertDecimaltoFraction(False, CDec(part.CurrentAnthro.HeightInches.ToString), False) & " inches Measurement Date: " & part.CurrentAnthro.CollectedDt.Value.Date.ToString("MM/dd/yyyy") & vbCrLf
                    If part.CurrentAnthro.WeightLBS IsNot Nothing Then val &= "Weight: " & part.CurrentAnthro.ConvertDecimaltoFraction(True, CDec(part.CurrentAnthro.WeightLBS.ToString), False) & " lbs Measurement Date: " & part.CurrentAnthro.CollectedDt.Value.Date.ToString("MM/dd/yyyy") & vbCrLf

                End If
                ' Two "Weight Gained to Date" lines can appear: one from the participant's
                ' computed WeightGainInLBs, and one built here from the current anthro weight
                ' minus the pre-pregnancy weight.
                If part.WeightGainInLBs IsNot Nothing Then val &= "Weight Gained to Date: " & part.WeightGainInLBs.Value.ToString("##0") & " lbs" & vbCrLf
                If part.CurrentPregnancy IsNot Nothing AndAlso part.CurrentAnthro IsNot Nothing Then
                    Dim wt As Decimal = 0D
                    If part.CurrentAnthro.WeightLBS IsNot Nothing Then wt = part.CurrentAnthro.WeightLBS.Value
                    ' For example, a current weight of 150 and a pre-pregnancy weight of 132 give
                    ' Decimal.Subtract 18, printed as "18 lbs".
                    If part.CurrentPregnancy.PrepregnancyWtLB IsNot Nothing Then val &= "Weight Gained to Date: " & Decimal.Subtract(wt, part.CurrentPregnancy.PrepregnancyWtLB.Value).ToString("##0") & " lbs" & vbCrLf
                End If

                ' Both gestation lines are always written for a pregnant participant, whatever
                ' text the participant's string properties return.
                val &= "Weight Gestation: " & part.WeeksGestationString & vbCrLf
                val &= "EDD: " & part.ExpectedDeliveryDateString & vbCrLf
            Case True = part.IsNotBreastfeeding OrElse True = part.IsBreastfeeding

                ' The category label comes from the current participant type record, so the line
                ' is left out when that record is Nothing.
                If part.CurrentParticipantType IsNot Nothing Then val &= "Participant Category: " & part.CurrentParticipantType.Category & vbCrLf

                val &= "Age: " & part.AgeInYears.ToString & " y" & vbCrLf
                If part.CurrentBloodWork IsNot Nothing AndAlso BloodworkIsStillValid(part, part.CurrentBloodWork) Then
                    If part.CurrentBloodWork.Hematocrit IsNot Nothing Then val &= "Hct: " & Math.Round(part.CurrentBloodWork.Hematocrit.Value, 2).ToString & " Recorded On: " & part.CurrentBloodWork.RecordedDt.ToString("MM/dd/yyyy") & vbCrLf
                    If part.CurrentBloodWork.Hemoglobin IsNot Nothing Then val &= "Hgb: " & Math.Round(part.CurrentBloodWork.Hemoglobin.Value, 2).ToString & " Recorded On: " & part.CurrentBloodWork.RecordedDt.ToString("MM/dd/yyyy") & vbCrLf

                End If

                If part.CurrentAnthro IsNot Nothing AndAlso AnthroIsStillValid(part, part.CurrentAnthro) Then
                    If part.CurrentAnthro.WeightLBS IsNot Nothing Then val &= "Weight: " & part.CurrentAnthro.ConvertDecimaltoFraction(True, CDec(part.CurrentAnthro.WeightLBS.ToString), False) & " lbs Measurement Date: " & part.CurrentAnthro.RecordedDtString & vbCrLf
                End If
                If part.WeightGainInLBsPP IsNot Nothing Then val &= "Weight Gained: " & part.WeightGainInLBsPP.Value.ToString("##0") & " lbs" & vbCrLf
                ' Time since delivery is measured from the latest pregnancy record's
                ' ActualDeliveryDt to today, using calendar dates only.
                Dim Pregnancy As cPregnancy = part.LatestPregnancyRecord

                Dim ppweeks As Integer
                Dim ppmonths As Integer
                If Not Pregnancy Is Nothing Then

                    If Pregnancy.ActualDeliveryDt IsNot Nothing Then
                        ' CInt rounds to the nearest whole number and sends halves to the even
                        ' one. So 10 days, or 1.43 weeks, gives 1 week, and 11 days, or 1.57
                        ' weeks, gives 2 weeks.
                        ppweeks = CInt(DateDiff(DateInterval.Day, Pregnancy.ActualDeliveryDt.Value.Date, Date.Now.Date) / 7)
                        ppmonths = CInt(DateDiff(DateInterval.Day, Pregnancy.ActualDeliveryDt.Value.Date, Date.Now.Date) / 30)
                    End If
                    ' ppmonths holds days divided by 30. Weeks are shown while that value rounds
                    ' below 3. At 75 days, 2.5 rounds to 2, so weeks are still shown; at 76 days,
                    ' 2.53 rounds to 3, so months are shown. With no ActualDeliveryDt both values
                    ' stay 0 and "Weeks postpartum: 0" is written.
                    If ppmonths < 3 Then
                        val &= "Weeks postpartum: " & ppweeks.ToString & vbCrLf
                    Else
                        val &= "Months postpartum: " & ppmonths.ToString & vbCrLf
                    End If
                End If


            Case True = part.IsInfant
                ' A GAAge of Nothing also equals String.Empty in VB, so both a missing and an
                ' empty adjusted gestational age print "NA".
                val &= "Age: " & part.AgeForInfant & vbCrLf
                If part.GAAge = String.Empty Then
                    val &= "Adjusted Gestational Age: NA" & vbCrLf
                Else
                    val &= "Adjusted Gestational Age: " & part.GAAge & vbCrLf
                End If
                If part.CurrentInterviewInfant IsNot Nothing Then
                    ' The status line is written only for a breastfeeding infant. With an
                    ' interview, BFActionCd is described through code list 34. Without one, the
                    ' status is "NA".
                    If part.IsBreastfeedingInfant Then
                        val &= "Breastfeeding Status: " & _codeService.GetCodeDescription(34, part.CurrentInterviewInfant.BFActionCd) & vbCrLf
                    End If

                Else
                    If part.IsBreastfeedingInfant Then
                        val &= "Breastfeeding Status: " & "NA" & vbCrLf
                    End If
                End If


                ' Unlike the other categories, infant blood work is neither rounded nor passed
                ' through BloodworkIsStillValid. Each value is printed with its own ToString.
                If part.CurrentBloodWork IsNot Nothing Then
                    If part.CurrentBloodWork.Hematocrit IsNot Nothing Then val &= "Hct: " & part.CurrentBloodWork.Hematocrit.ToString & " Recorded On: " & part.CurrentBloodWork.RecordedDt.ToString("MM/dd/yyyy") & vbCrLf
                    If part.CurrentBloodWork.Hemoglobin IsNot Nothing Then val &= "Hgb: " & part.CurrentBloodWork.Hemoglobin.ToString & " Recorded On: " & part.CurrentBloodWork.RecordedDt.ToString("MM/dd/yyyy") & vbCrLf
                End If


                If part.CurrentAnthro IsNot Nothing Then
                    ' The last argument to ConvertDecimaltoFraction is True here and False for the
                    ' other categories, and the weight unit is labelled "lbs/Oz" instead of "lbs".
                    If part.CurrentAnthro.HeightInches IsNot Nothing Then val &= "Length: " & part.CurrentAnthro.ConvertDecimaltoFraction(False, CDec(part.CurrentAnthro.HeightInches.ToString), True) & " inches Measurement Date: " & part.CurrentAnthro.CollectedDt.Value.Date.ToString("MM/dd/yyyy") & vbCrLf
                    If part.CurrentAnthro.WeightLBS IsNot Nothing Then val &= "Weight: " & part.CurrentAnthro.ConvertDecimaltoFraction(True, CDec(part.CurrentAnthro.WeightLBS.ToString), True) & " lbs/Oz Measurement Date: " & part.CurrentAnthro.CollectedDt.Value.Date.ToString("MM/dd/yyyy") & vbCrLf


                End If

                ' These Inf lists only decide whether a percentile is looked up, by being
                ' non-empty. The percentile itself is read from the matching general list, such as
                ' Head2PiRAges for InfHead2PiRAges, by the AnthroID of the current anthro. The
                ' sorts reorder the participant's lists in place.
                part.InfantWeightAges.SortList("CollectedDt", ComponentModel.ListSortDirection.Descending)
                part.InfHead2PiRAges.SortList("CollectedDt", ComponentModel.ListSortDirection.Descending)
                part.InfHeightAges.SortList("CollectedDt", ComponentModel.ListSortDirection.Descending)
                part.InfWeightHeights.SortList("CollectedDt", ComponentModel.ListSortDirection.Descending)


                If part.InfHead2PiRAges.Count > 0 Then
                    Dim header2pirage As Custom.Head2PiRAge

                    ' Reads anthro.ID directly, so whenever an Inf list has entries this relies on
                    ' CurrentAnthro being set.
                    Dim anthro As cAnthro = part.CurrentAnthro
                    Dim search As New Hashtable
                    search.Add("AnthroID", anthro.ID)
                    If part.Head2PiRAges.Count > 0 Then
                        header2pirage = part.Head2PiRAges.FindFirstInTheList(search)
                        If header2pirage IsNot Nothing Then
                            ' Decimal.Round to 1 place formats the percentile, so 54.36 prints as
                            ' "54.4 Percentile". If no record has the current AnthroID, the line
                            ' is left out.
                            If header2pirage.UnadjustedPercentile IsNot Nothing Then val &= "Head Circumference: " & Decimal.Round(CDec(header2pirage.UnadjustedPercentile.Value), 1).ToString & " Percentile" & vbCrLf
                        End If
                    End If

                End If
                If part.InfWeightHeights.Count > 0 Then
                    Dim weightheight As Custom.WeightHeight

                    Dim anthro As cAnthro = part.CurrentAnthro
                    Dim search As New Hashtable
                    search.Add("AnthroID", anthro.ID)

                    If part.WeightHeights.Count > 0 Then
                        weightheight = part.WeightHeights.FindFirstInTheList(search)
                        If weightheight IsNot Nothing Then
                            If weightheight.UnadjustedPercentile IsNot Nothing Then val &= "Weight for Length Percentile: " & Decimal.Round(CDec(weightheight.UnadjustedPercentile.Value), 1).ToString & " Percentile" & vbCrLf
                        End If
                    End If

                End If
                If part.InfantWeightAges.Count > 0 Then
                    Dim weightage As Custom.WeightAge

                    Dim anthro As cAnthro = part.CurrentAnthro
                    Dim search As New Hashtable
                    search.Add("AnthroID", anthro.ID)
                    If part.WeightAges.Count > 0 Then
                        weightage = part.WeightAges.FindFirstInTheList(search)
                        If weightage IsNot Nothing Then
                            If weightage.UnadjustedPercentile IsNot Nothing Then val &= "Weight for Age Percentile:" & Decimal.Round(CDec(weightage.UnadjustedPercentile.Value), 1).ToString & " Percentile" & vbCrLf
                        End If
                    End If

                End If
                If part.InfHeightAges.Count > 0 Then
                    Dim heightage As Custom.HeightAge

                    Dim anthro As cAnthro = part.CurrentAnthro
                    Dim search As New Hashtable
                    search.Add("AnthroID", anthro.ID)

                    If part.HeightAges.Count > 0 Then
                        heightage = part.HeightAges.FindFirstInTheList(search)
                        If heightage IsNot Nothing Then
                            If heightage.UnadjustedPercentile IsNot Nothing Then val &= "Length for Age Percentile: " & Decimal.Round(CDec(heightage.UnadjustedPercentile.Value), 1).ToString & " Percentile" & vbCrLf
                        End If
                    End If

                End If


            Case True = part.IsChild
                val &= "Age: " & part.AgeForChild & vbCrLf
                If part.GAAge = String.Empty Then
                    val &= "Adjusted Gestational Age: NA" & vbCrLf
                Else
                    val &= "Adjusted Gestational Age: " & part.GAAge & vbCrLf
                End If

                ' For a child, a missing BFActionCd is treated like a missing interview, so a
                ' breastfeeding child without that code gets "NA" rather than a code lookup.
                If part.CurrentInterviewChild IsNot Nothing AndAlso part.CurrentInterviewChild.BFActionCd IsNot Nothing Then
                    If part.IsBreastfeedingChild Then
                        val &= "Breastfeeding Status: " & _codeService.GetCodeDescription(34, part.CurrentInterviewChild.BFActionCd) & vbCrLf
                    End If
                Else
                    If part.IsBreastfeedingChild Then
                        val &= "Breastfeeding Status: " & "NA" & vbCrLf
                    End If
                End If
                If part.CurrentBloodWork IsNot Nothing AndAlso BloodworkIsStillValid(part, part.CurrentBloodWork) Then

                    If part.CurrentBloodWork.Hematocrit IsNot Nothing Then val &= "Hct: " & Math.Round(part.CurrentBloodWork.Hematocrit.Value, 2).ToString & " Recorded On: " & part.CurrentBloodWork.RecordedDt.ToString("MM/dd/yyyy") & vbCrLf
                    If part.CurrentBloodWork.Hemoglobin IsNot Nothing Then val &= "Hgb: " & Math.Round(part.CurrentBloodWork.Hemoglobin.Value, 2).ToString & " Recorded On: " & part.CurrentBloodWork.RecordedDt.ToString("MM/dd/yyyy") & vbCrLf

                End If
                ' Everything in the child's anthropometric block, percentiles included, depends on
                ' the current anthro passing AnthroIsStillValid. A current measurement taken under
                ' an incompatible type therefore adds no height, weight or percentile lines.
                If part.CurrentAnthro IsNot Nothing AndAlso AnthroIsStillValid(part, part.CurrentAnthro) Then
                    part.ChildBMIAges.SortList("CollectedDt", ComponentModel.ListSortDirection.Descending)
                    part.ChildHeightAges.SortList("CollectedDt", ComponentModel.ListSortDirection.Descending)
                    part.ChildWeightAges.SortList("CollectedDt", ComponentModel.ListSortDirection.Descending)
                    part.Childweighttforstature.SortList("CollectedDt", ComponentModel.ListSortDirection.Descending)
                    If part.CurrentAnthro.HeightInches IsNot Nothing Then val &= "Height: " & part.CurrentAnthro.ConvertDecimaltoFraction(False, CDec(part.CurrentAnthro.HeightInches.ToString), False) & " inches Measurement Date: " & part.CurrentAnthro.CollectedDt.Value.Date.ToString("MM/dd/yyyy") & vbCrLf
                    If part.CurrentAnthro.WeightLBS IsNot Nothing Then val &= "Weight: " & part.CurrentAnthro.ConvertDecimaltoFraction(True, CDec(part.CurrentAnthro.WeightLBS.ToString), False) & " Lbs Measurement Date: " & part.CurrentAnthro.CollectedDt.Value.Date.ToString("MM/dd/yyyy") & vbCrLf

                    ' Age in months is read once here and used both to pick the BMI or
                    ' weight-for-length chart and to pick the Length or Stature label below.
                    Dim participantAge As Integer = part.AgeInMonths
                    Dim anthro As cAnthro = part.CurrentAnthro
                    If part.Head2PiRAges.Count > 0 Then
                        Dim search As New Hashtable
                        search.Add("AnthroID", anthro.ID)

                        Dim header2pirage As Custom.Head2PiRAge = part.Head2PiRAges.FindFirstInTheList(search)
                        If header2pirage IsNot Nothing Then
                            If header2pirage.UnadjustedPercentile IsNot Nothing Then val &= "Head Circumference: " & Decimal.Round(CDec(header2pirage.UnadjustedPercentile.Value), 1).ToString & " Percentile" & vbCrLf
                        End If
                    End If
                    ' AgeInMonths picks the chart. From 24 months, BMI-for-age is used, and BMIAges
                    ' must be non-empty. Under 24 months, weight-for-length is used. The height
                    ' percentile is labelled Length under 24 months and Stature from 24.
                    If participantAge >= 24 Then
                        If part.BMIAges.Count > 0 Then
                            Dim search As New Hashtable
                            search.Add("AnthroID", anthro.ID)
                            If part.BMIAges.Count > 0 Then
                                Dim bmiage As Custom.BMIAge = part.BMIAges.FindFirstInTheList(search)
                                If bmiage IsNot Nothing Then

                                    If bmiage.UnadjustedPercentile IsNot Nothing Then val &= "BMI for Age percentile: " & Decimal.Round(CDec(bmiage.UnadjustedPercentile.Value), 1).ToString & " Percentile" & vbCrLf
                                End If
                            End If
                        End If
                    Else
                        If part.WeightHeights.Count > 0 Then
                            Dim search As New Hashtable
                            search.Add("AnthroID", anthro.ID)
                            Dim weightheight As Custom.WeightHeight = part.WeightHeights.FindFirstInTheList(search)
                            If weightheight IsNot Nothing Then
                                If weightheight.UnadjustedPercentile IsNot Nothing Then val &= "Weight for Length Percentile: " & Decimal.Round(CDec(weightheight.UnadjustedPercentile.Value), 1).ToString & " Percentile" & vbCrLf
                            End If
                        End If
                    End If
                    ' Weight-for-age is shown at every child age, matched by the current AnthroID
                    ' like the other percentiles.
                    If part.WeightAges.Count > 0 Then
                        Dim search As New Hashtable
                        search.Add("AnthroID", anthro.ID)
                        If part.WeightAges.Count > 0 Then
                            Dim weightage As Custom.WeightAge = part.WeightAges.FindFirstInTheList(search)
                            If weightage IsNot Nothing Then
                                If weightage.UnadjustedPercentile IsNot Nothing Then val &= "Weight for Age percentile: " & Decimal.Round(CDec(weightage.UnadjustedPercentile.Value), 1).ToString & " Percentile" & vbCrLf
                            End If
                        End If

                    End If
                    If part.HeightAges.Count > 0 Then
                        Dim search As New Hashtable
                        search.Add("AnthroID", anthro.ID)
                        If part.HeightAges.Count > 0 Then
                            Dim heightage As Custom.HeightAge = part.HeightAges.FindFirstInTheList(search)
                            If heightage IsNot Nothing Then
                                If participantAge < 24 Then
                                    If heightage.UnadjustedPercentile IsNot Nothing Then val &= "Length for Age Percentile: " & Decimal.Round(CDec(heightage.UnadjustedPercentile.Value), 1).ToString & " Percentile" & vbCrLf

                                Else
                                    If heightage.UnadjustedPercentile IsNot Nothing Then val &= "Stature for Age Percentile: " & Decimal.Round(CDec(heightage.UnadjustedPercentile.Value), 1).ToString & " Percentile" & vbCrLf

                                End If
                            End If
                        End If
                    End If
                End If


        End Select
        Return val
    End Function
    ''' <summary>
    ''' Builds the risk summary in three passes. First it gathers the distinct risk codes on the
    ''' current risk header and fills in missing detail names. Next it adds interview-based lines
    ''' only for codes that appear among those assessed codes. Last it adds any assessed code still
    ''' unlisted by its detail name. The lines are then sorted and joined. GetRisk calls the risk
    ''' service once for each participant copied.
    ''' </summary>
    Private Function CreateAssessment(ByVal part As cParticipant) As String
        Dim val As String = String.Empty

        Dim risklist As ClientList(Of RiskController.Interface.BusinessEntities.cParticipantRiskCode) = GetRisk()
        Dim alist As New List(Of String)
        Dim risknames As String = String.Empty
        Dim assessedriskcodes As String = String.Empty
        ' Needs a current participant type, since its trimmed, upper-cased code is used for the
        ' high-risk priority lookup when names are filled in.
        Dim curPartType As String = part.CurrentParticipantType.ParticipantTypeCD.Trim.ToUpper

        If part.CurrentRiskHeader IsNot Nothing Then
            ' Sorting by Risksort reorders the header's detail list in place, and the later pass
            ' sorts it the same way again.
            part.CurrentRiskHeader.cRiskDetList.SortList("Risksort", ComponentModel.ListSortDirection.Ascending)
            For Each riskassessment As cRiskDet In part.CurrentRiskHeader.cRiskDetList
                ' assessedriskcodes is a space-separated string of codes, with each code added
                ' once. The interview pass later checks membership against it.
                If assessedriskcodes.Contains(riskassessment.ParticipantRiskCd) = False Then
                    assessedriskcodes &= riskassessment.ParticipantRiskCd & " "
                    ' A detail that has no name gets "code - name", plus " (HR)" when flagged.
                    ' This changes the risk detail object itself, and the final pass prints that
                    ' name.
                    If String.IsNullOrEmpty(riskassessment.Name) Then
                        Dim riskcode As RiskController.Interface.BusinessEntities.cParticipantRiskCode = FindParticipantRiskCode(riskassessment.ParticipantRiskCd, risklist)
                        riskassessment.Name = SetRiskDetailName(riskcode, curPartType)
                    End If
                End If
            Next
        End If
        Select Case True
            Case True = part.IsPregnant
                If part.CurrentInterviewPregnant IsNot Nothing Then
                    ' Interview risks point to the reference list by PRC_ID. Only risks whose
                    ' reference code was also assessed on the risk header produce a line.
                    For Each risk As cPregnantInterviewRisk In part.CurrentInterviewPregnant.cPregnantInterviewRiskList
                        Dim participantrisname As New Hashtable
                        participantrisname.Add("ID", risk.PRC_ID)
                        Dim riskobj As RiskController.Interface.BusinessEntities.cParticipantRiskCode = risklist.FindFirstInTheList(participantrisname)
                        If riskobj IsNot Nothing Then
                            If assessedriskcodes.Contains(riskobj.ParticipantRiskCd) Then
                                ' A line's detail comes from RiskList text first, then from the
                                ' described RiskCd value. The pregnant case alone still lists a
                                ' risk with neither, showing just its code and name.
                                If Not String.IsNullOrEmpty(risk.RiskList) Then
                                    risknames &= riskobj.ParticipantRiskCd & " "
                                    alist.Add(riskobj.ParticipantRiskCd & " - " & riskobj.Name & ": " & risk.RiskList & vbCrLf)
                                ElseIf Not String.IsNullOrEmpty(risk.RiskCd) Then
                                    risknames &= riskobj.ParticipantRiskCd & " "
                                    alist.Add(riskobj.ParticipantRiskCd & " - " & riskobj.Name & ": " & GetRiskValue(riskobj.ParticipantRiskCd, risk.RiskCd) & vbCrLf)
                                Else
                                    risknames &= riskobj.ParticipantRiskCd & " "
                                    alist.Add(riskobj.ParticipantRiskCd & " - " & riskobj.Name & vbCrLf)
                                End If
                            End If
                        End If
                    Next
                End If
            Case True = part.IsNotBreastfeeding OrElse True = part.IsBreastfeeding
                If part.CurrentInterviewPPBF IsNot Nothing Then
                    For Each risk As cPPBFInterviewRisk In part.CurrentInterviewPPBF.cPPBFInterviewRiskList
                        ' The other categories skip a risk that has neither a RiskCd nor a
                        ' RiskList before doing any lookup.
                        If Not String.IsNullOrEmpty(risk.RiskCd) Or Not String.IsNullOrEmpty(risk.RiskList) Then
                            Dim participantrisname As New Hashtable
                            participantrisname.Add("ID", risk.PRC_ID)
                            Dim riskobj As RiskController.Interface.BusinessEntities.cParticipantRiskCode = risklist.FindFirstInTheList(participantrisname)
                            If riskobj IsNot Nothing Then
                                If assessedriskcodes.Contains(riskobj.ParticipantRiskCd) Then
                                    If Not String.IsNullOrEmpty(risk.RiskList) Then
                                        risknames &= riskobj.ParticipantRiskCd & " "
                                        alist.Add(riskobj.ParticipantRiskCd & " - " & riskobj.Name & ": " & risk.RiskList & vbCrLf)
                                    Else
                                        risknames &= riskobj.ParticipantRiskCd & " "
                                        alist.Add(riskobj.ParticipantRiskCd & " - " & riskobj.Name & ": " & GetRiskValue(riskobj.ParticipantRiskCd, risk.RiskCd) & vbCrLf)
                                    End If
                                End If


                            End If
                        End If
                    Next
                End If
            Case True = part.IsInfant
                If part.CurrentInterviewInfant IsNot Nothing Then
                    For Each risk As cInfantInterviewRisk In part.CurrentInterviewInfant.cInfantInterviewRiskList
                        If Not String.IsNullOrEmpty(risk.RiskCd) Or Not String.IsNullOrEmpty(risk.RiskList) Then
                            Dim participantrisname As New Hashtable
                            participantrisname.Add("ID", risk.PRC_ID)
                            Dim riskobj As RiskController.Interface.BusinessEntities.cParticipantRiskCode = risklist.FindFirstInTheList(participantrisname)
                            If riskobj IsNot Nothing Then
                                If assessedriskcodes.Contains(riskobj.ParticipantRiskCd) Then
                                    If Not String.IsNullOrEmpty(risk.RiskList) Then
                                        risknames &= riskobj.ParticipantRiskCd & " "
                                        alist.Add(riskobj.ParticipantRiskCd & " - " & riskobj.Name & ": " & risk.RiskList & vbCrLf)
                                    Else
                                        risknames &= riskobj.ParticipantRiskCd & " "
                                        alist.Add(riskobj.ParticipantRiskCd & " - " & riskobj.Name & ": " & GetRiskValue(riskobj.ParticipantRiskCd, risk.RiskCd) & vbCrLf)
                                    End If
                                End If

                            End If
                        End If
                    Next
                End If
            Case True = part.IsChild
                If part.CurrentInterviewChild IsNot Nothing Then
                    For Each risk As cChildInterviewRisk In part.CurrentInterviewChild.cChildInterviewRiskList
                        If Not String.IsNullOrEmpty(risk.RiskCd) Or Not String.IsNullOrEmpty(risk.RiskList) Then
                            Dim participantrisname As New Hashtable
                            participantrisname.Add("ID", risk.PRC_ID)
                            Dim riskobj As RiskController.Interface.BusinessEntities.cParticipantRiskCode = risklist.FindFirstInTheList(participantrisname)
                            If riskobj IsNot Nothing Then
                                If assessedriskcodes.Contains(riskobj.ParticipantRiskCd) Then
                                    If Not String.IsNullOrEmpty(risk.RiskList) Then
                                        risknames &= riskobj.ParticipantRiskCd & " "
                                        alist.Add(riskobj.ParticipantRiskCd & " - " & riskobj.Name & ": " & risk.RiskList & vbCrLf)
                                    Else
                                        risknames &= riskobj.ParticipantRiskCd & " "
                                        alist.Add(riskobj.ParticipantRiskCd & " - " & riskobj.Name & ": " & GetRiskValue(riskobj.ParticipantRiskCd, risk.RiskCd) & vbCrLf)
                                    End If
                                End If

                            End If
                        End If
                    Next
                End If
        End Select
        ' Adds the assessed risks that no interview line covered, using their detail Name. The
        ' check is against risknames, which holds only the codes already written, not against
        ' every assessed code.
        If part.CurrentRiskHeader IsNot Nothing Then
            part.CurrentRiskHeader.cRiskDetList.SortList("Risksort", ComponentModel.ListSortDirection.Ascending)
            For Each risk As cRiskDet In part.CurrentRiskHeader.cRiskDetList
                If risknames.Contains(risk.ParticipantRiskCd) = False Then
                    risknames &= risk.ParticipantRiskCd & " "
                    alist.Add(risk.Name & vbCrLf)
                End If
            Next
        End If

        ' The default string sort orders the lines by their text. Each line starts with its risk
        ' code, or with a name that begins with the code, so the result is ordered mostly by code.
        alist.Sort()
        For Each item As String In alist
            val &= item
        Next


        Return val
    End Function
    ''' <summary>
    ''' The code is upper-cased before the search, so lower-case codes on risk details still match
    ''' the reference list.
    ''' </summary>
    Private Function FindParticipantRiskCode(ByVal riskCodeCd As String, ByVal allRisks As ClientList(Of RiskController.Interface.BusinessEntities.cParticipantRiskCode)) As RiskController.Interface.BusinessEntities.cParticipantRiskCode
        Dim search As New Hashtable
        If riskCodeCd IsNot Nothing Then search.Add("ParticipantRiskCd", riskCodeCd.ToUpper)
        FindParticipantRiskCode = allRisks.FindFirstInTheList(search)
    End Function
    ''' <summary>
    ''' Returns "code - name" and appends " (HR)" when the active priority for the participant's
    ''' type has HighRiskIn set, for example "X - Y (HR)". Returns an empty string when the risk
    ''' code was not found.
    ''' </summary>
    Private Function SetRiskDetailName(ByVal riskCode As RiskController.Interface.BusinessEntities.cParticipantRiskCode, ByVal curPartType As String) As String
        SetRiskDetailName = String.Empty
        If riskCode IsNot Nothing Then
            SetRiskDetailName = riskCode.ParticipantRiskCd & " - " & riskCode.Name
            Dim riskPriorityCode As RiskController.Interface.BusinessEntities.cParticipantRiskCodePriority = Me.GetParticipantRiskCodePriority(riskCode, curPartType)
            If riskPriorityCode IsNot Nothing AndAlso riskPriorityCode.HighRiskIn Then SetRiskDetailName &= " (HR)"
        End If
    End Function

    ''' <summary>
    ''' Looks for a priority entry matching the given participant type code with Status "A". The
    ''' first match wins, and Nothing means no active priority exists for that type.
    ''' </summary>
    Public Function GetParticipantRiskCodePriority(ByVal riskCode As RiskController.Interface.BusinessEntities.cParticipantRiskCode, ByVal curPartType As String) As RiskController.Interface.BusinessEntities.cParticipantRiskCodePriority
        Dim search As New Hashtable
        search.Add("ParticipantTypeCd", curPartType)
        search.Add("Status", "A")
        GetParticipantRiskCodePriority = riskCode.cParticipantRiskCodePriorityList.FindFirstInTheList(search)
    End Function
    ''' <summary>
    ''' Uses only education records whose RecordedDt falls on today's local date. Each compiled
    ''' block is followed by CRLF, and a result that is only whitespace is reduced to an empty
    ''' string.
    ''' </summary>
    Private Function CreateTopics(ByVal part As cParticipant) As String
        Dim val As String = String.Empty

        For Each completed As cCompletedNtrEd In part.cCompletedNtrEdList
            If completed.RecordedDt.Date = Date.Now.Date Then
                val &= CompileNutritionEducationData(completed) & vbCrLf
            End If
        Next
        If val.Trim.ToString = String.Empty Then
            val = String.Empty
        End If
        Return val
    End Function
    ''' <summary>
    ''' For each pamphlet recorded today, finds the topic and pamphlet names by matching NEP_ID
    ''' against the pamphlet topic tree. The output is one "Topic - Pamphlet" line per match,
    ''' sorted. The NutritionPamphlets property calls the service every time the inner loop starts,
    ''' so once per pamphlet.
    ''' </summary>
    Private Function CreatePamphlets(ByVal part As cParticipant) As String
        Dim alist As New ClientList(Of EducationTopic)
        Dim sb As New StringBuilder
        Dim i As Integer
        Dim aname As String
        Dim Aliste As List(Of String)
        Dim t As Integer

        For Each completed As cCompletedNtrEd In part.cCompletedNtrEdList
            If completed.RecordedDt.Date = Date.Now.Date Then
                For Each pamphletcounseling As cParticipantPamphlet In completed.cParticipantPamphletList
                    For Each nutritiontopic As NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly In NutritionPamphlets
                        If nutritiontopic.cNutritionEducationPamphletReadOnlyList.Count > 0 Then
                            For Each nutritioncounseling As NutritionController.Interface.BusinessEntities.cNutritionEducationPamphletReadOnly In nutritiontopic.cNutritionEducationPamphletReadOnlyList
                                If nutritioncounseling.ID = pamphletcounseling.NEP_ID Then
                                    Dim ed As New EducationTopic
                                    ed.Topic = nutritiontopic.Name.Trim
                                    ed.point = nutritioncounseling.Name.Trim
                                    alist.Add(ed)
                                    ' Exit For leaves only this topic's pamphlet loop, and later
                                    ' topics are still searched. A pamphlet ID listed under two
                                    ' topics therefore yields two lines.
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                Next
            End If
        Next
        Aliste = New List(Of String)
        aname = String.Empty
        ' The final order comes from sorting the joined strings below. This topic sort only
        ' affects the order in which they are built.
        alist.SortList("Topic", ComponentModel.ListSortDirection.Ascending)
        If alist.Count > 0 Then
            For i = 0 To alist.Count - 1

                aname = alist(i).Topic & " - " & alist(i).point
                Aliste.Add(aname)
            Next
        End If
        Aliste.Sort()
        For t = 0 To Aliste.Count - 1
            sb.Append(Aliste(t) & Environment.NewLine)
        Next
        Return sb.ToString

    End Function

    ''' <summary>
    ''' Uses only referrals whose RecordedDt falls on today's date. Each line is the long
    ''' description of the code in code list 3 whose AssignedCd equals the referral's TypeCd. When
    ''' an organization is set and is not Guid.Empty, "-" and the organization name are added. The
    ''' lines are sorted and each ends with CRLF.
    ''' </summary>
    Private Function CreateReferrals(ByVal part As cParticipant)
        Dim val As String = String.Empty
        Dim referal As New List(Of String)


        For Each rec As cParticipantReferral In part.cParticipantReferralList
            Dim receivdate As DateTimeOffset = rec.RecordedDt
            If receivdate.Date = Date.Now.Date Then
                Dim str As String = String.Empty

                Dim search As New Hashtable
                search.Add("AssignedCd", rec.TypeCd.ToString)
                ' OrganizationType calls the code service on each read, so the code list is
                ' fetched again for every referral made today.
                str &= OrganizationType.FindFirstInTheList(search).LongDc

                If rec.Org_ID IsNot Nothing AndAlso Not rec.Org_ID.Value.Equals(System.Guid.Empty) Then
                    str = str & "-" & OrganizationName(rec.Org_ID.Value)
                End If
                referal.Add(str)
            End If
        Next
        referal.Sort()
        For Each item As String In referal
            val &= item & vbCrLf

        Next
        Return val
    End Function
    ''' <summary>
    ''' Reloads the topic tree from the service on every call. For each counseling point in the
    ''' record, it walks topic, then subtopic, then point to find the point's ID, and uses only the
    ''' first match. Each match becomes "Topic: SubTopic-Point", so topic "T", subtopic "S" and
    ''' point "P" give "T: S-P". The lines are sorted and joined without a trailing newline, because
    ''' CreateTopics adds that.
    ''' </summary>
    Private Function CompileNutritionEducationData(ByVal completedNtrEd As cCompletedNtrEd) As String
        _nutritionEdTopics = NutritionEducationTopics
        Dim alist As New ClientList(Of EducationTopic)
        Dim sb As New System.Text.StringBuilder
        For Each counselingItem As cParticipantCounselingPoint In completedNtrEd.cParticipantCounselingPointList
            Dim found As Boolean = False
            For Each topic As NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly In _nutritionEdTopics
                For Each subTopic As NutritionController.Interface.BusinessEntities.cNutritionEducationSubTopicReadOnly In topic.cNutritionEducationSubTopicReadOnlyList
                    For Each counselingPoint As NutritionController.Interface.BusinessEntities.cNutritionEducationCounselingPointReadOnly In subTopic.cNutritionEducationCounselingPointReadOnlyList
                        If counselingItem.NECP_ID = counselingPoint.ID Then
                            Dim ed As New EducationTopic
                            ed.point = counselingPoint.Name
                            ed.SubTopic = subTopic.Name
                            ed.Topic = topic.Name
                            found = True
                            alist.Add(ed)
                        End If
                        ' Once a match is found, the flag breaks out of all three nested loops, so
                        ' a counseling point ID that appears twice in the tree is listed once.
                        If found Then Exit For
                    Next
                    If found Then Exit For
                Next
                If found Then Exit For
            Next
        Next
        Dim topicName As String = String.Empty
        Dim lines As New List(Of String)
        Dim sub1 As String = String.Empty
        Dim i As Integer
        Dim aname As String = String.Empty

        If alist.Count > 0 Then
            topicName = alist.Item(0).Topic
            sub1 = alist.Item(0).SubTopic
        End If


        If alist.Count > 0 Then
            For i = 0 To alist.Count - 1

                ' These updates copy the item's own topic and subtopic into the running names, so
                ' each line always carries the topic and subtopic of its own point.
                If topicName <> alist.Item(i).Topic Then
                    topicName = alist.Item(i).Topic
                End If
                If sub1 <> alist.Item(i).SubTopic Then
                    sub1 = alist.Item(i).SubTopic
                End If
                aname = topicName + ": " + sub1 + "-" + alist.Item(i).point
                lines.Add(aname)
            Next
        End If
        Dim v As Integer
        lines.Sort()
        For v = 0 To lines.Count - 1
            ' Leaving the newline off the last line means the caller controls the separator
            ' between education records.
            If v = lines.Count - 1 Then
                sb.Append(lines(v))
            Else
                sb.Append(lines(v) & Environment.NewLine)
            End If

        Next
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Scans every family member and keeps overwriting the name, so the last member with
    ''' ParentGuardianIn set is returned. The result is an empty string when there is none.
    ''' </summary>
    Public Function GetFamilyEndorser() As String
        Dim name As String = String.Empty

        For Each mem As cFamilyMember In Data.cFamilyMemberList
            If mem.ParentGuardianIn Then
                name = mem.FullNameFirstNameFirst
            End If
        Next

        Return name
    End Function
    ''' <summary>
    ''' Treats blood work as still valid when the participant type in effect at its RecordedDt is
    ''' compatible with the current type. That means the same code, a current type of "N" with an
    ''' earlier type of "B", or a current type of "C" with an earlier type of "I". If no type was in
    ''' effect on that date, the earlier code is empty and the check fails.
    ''' </summary>
    Private Function BloodworkIsStillValid(ByVal participant As cParticipant, ByVal curBloodwork As cBloodWork) As Boolean
        BloodworkIsStillValid = False
        Dim curFamilyMemberCodeType As String = participant.CurrentParticipantType.ParticipantTypeCD.Trim.ToUpper
        Dim curParticipantCodeType As String = String.Empty
        If participant.GetLatestParticipantType(curBloodwork.RecordedDt.DateTime) IsNot Nothing Then
            curParticipantCodeType = participant.GetLatestParticipantType(curBloodwork.RecordedDt.DateTime).ParticipantTypeCD.Trim.ToUpper
        End If
        Select Case True
            Case curFamilyMemberCodeType = curParticipantCodeType
                BloodworkIsStillValid = True
            Case curFamilyMemberCodeType = "N" And curParticipantCodeType = "B"
                BloodworkIsStillValid = True
            Case curFamilyMemberCodeType = "C" And curParticipantCodeType = "I"
                BloodworkIsStillValid = True
        End Select
    End Function
    ''' <summary>
    ''' Same rule as BloodworkIsStillValid, applied to the anthro's RecordedDt rather than its
    ''' CollectedDt.
    ''' </summary>
    Private Function AnthroIsStillValid(ByVal participant As cParticipant, ByVal curAnthro As cAnthro) As Boolean
        AnthroIsStillValid = False
        Dim curFamilyMemberCodeType As String = participant.CurrentParticipantType.ParticipantTypeCD.Trim.ToUpper
        Dim curParticipantCodeType As String = String.Empty
        If participant.GetLatestParticipantType(curAnthro.RecordedDt.DateTime) IsNot Nothing Then
            curParticipantCodeType = participant.GetLatestParticipantType(curAnthro.RecordedDt.DateTime).ParticipantTypeCD.Trim.ToUpper
        End If
        Select Case True
            Case curFamilyMemberCodeType = curParticipantCodeType
                AnthroIsStillValid = True
            Case curFamilyMemberCodeType = "N" And curParticipantCodeType = "B"
                AnthroIsStillValid = True
            Case curFamilyMemberCodeType = "C" And curParticipantCodeType = "I"
                AnthroIsStillValid = True
        End Select
    End Function
    ''' <summary>
    ''' Loads the organization list once, on first use, and then finds the name by ID in that cached
    ''' list.
    ''' </summary>
    Private Function OrganizationName(ByVal value As Guid) As String
        If OrgList Is Nothing Then OrgList = _orgService.GetOrganizations(True)
        Dim search As New Hashtable
        search.Add("ID", value)
        Return OrgList.FindFirstInTheList(search).Name
    End Function

    ''' <summary>
    ''' Fetches the full risk code list from the risk service on every call, with no caching here.
    ''' </summary>
    Public Function GetRisk() As ClientList(Of RiskController.Interface.BusinessEntities.cParticipantRiskCode)
        Return _coderiskService.GetRisks(True)
    End Function

    ''' <summary>
    ''' Each of the nine listed risk codes has its own code list for describing the answer code, and
    ''' the trimmed answer code is looked up in that list. Any other risk code returns an empty
    ''' string, so the line shows "code - name: " with nothing after it.
    ''' </summary>
    Public Function GetRiskValue(ByVal risk As String, ByVal code As String) As String
        Dim value As String = String.Empty
        Select Case risk.Trim
            Case "341"
                value = _codeService.GetCodeDescription(117, code.Trim)
            Case "358"
                value = _codeService.GetCodeDescription(124, code.Trim)
            Case "348"
                value = _codeService.GetCodeDescription(120, code.Trim)
            Case "352"
                value = _codeService.GetCodeDescription(123, code.Trim)
            Case "360"
                value = _codeService.GetCodeDescription(125, code.Trim)
            Case "351"
                value = _codeService.GetCodeDescription(122, code.Trim)
            Case "346"
                value = _codeService.GetCodeDescription(119, code.Trim)
            Case "349"
                value = _codeService.GetCodeDescription(121, code.Trim)
            Case "342"
                value = _codeService.GetCodeDescription(118, code.Trim)

        End Select
        Return value
    End Function

    ''' <summary>
    ''' Calls the service on every read, passing True, while NutritionEducationTopics passes False.
    ''' The two properties can therefore return different topic sets, and neither result is cached.
    ''' </summary>
    Public ReadOnly Property NutritionPamphlets() As List(Of NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly)
        Get

            Return _nutritionService.GetNutritionEducationTopics(True)

        End Get

    End Property
    Public ReadOnly Property NutritionEducationTopics() As List(Of NutritionController.Interface.BusinessEntities.cNutritionEducationTopicReadOnly)
        Get
            Return _nutritionService.GetNutritionEducationTopics(False)
        End Get
    End Property


    ''' <summary>
    ''' Fetches code list 3 from the code service on each read. CreateReferrals uses it to turn a
    ''' referral's TypeCd into its long description.
    ''' </summary>
    Public ReadOnly Property OrganizationType() As ClientList(Of CodeController.Interface.BusinessEntities.cCode)
        Get
            Return _codeService.GetCodeList(3, True).cCodeList
        End Get
    End Property
    Public ReadOnly Property FollowupCode() As ClientList(Of CodeController.Interface.BusinessEntities.cCode)
        Get
            Return _codeService.GetCodeList(116, True).cCodeList
        End Get
    End Property
    ''' <summary>
    ''' Closes the view through the base presenter, disposes the view when it supports IDisposable,
    ''' and then disposes this presenter. Nothing on the presenter should be called after this.
    ''' </summary>
    Public Sub OnCloseView()
        MyBase.CloseView()
        If TypeOf (Me.View) Is IDisposable Then DirectCast(Me.View, IDisposable).Dispose()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Handler shape for a Boolean event. The event value is ignored, and any call simply closes
    ''' and disposes the view and presenter.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As Infrastructure.Interface.EventArgs(Of Boolean))
        OnCloseView()
    End Sub

End Class
