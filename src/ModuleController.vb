' Opens the module's modal dialogs in response to event-broker topics and drives a multi-step
' participant-building wizard through them. Each handler fills a DialogSmartPartInfo, shows one
' view in the "ModalWindows" workspace, then removes that view from the work item's SmartParts.
' The wizard methods call one another: each shows its step, then reads
' ParticipantWizardFlowActionResult from the shared IBuildParticipantService to choose the next or
' previous step. This only works if each view sets that value before its dialog call returns. A
' few handlers hand data to their views through WorkItem.State entries written just before the
' view is shown.
Imports System.Collections.Generic
Imports TALMEBEX.Infrastructure.Interface
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.WinForms
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.PopUpModule.Services

''' <summary>
''' As a WorkItemController it gets WorkItem and ShowViewInWorkspace from its base class; its work
''' item is the ControlledWorkItem created in ModuleInitializer.Load.
''' </summary>
Public Class ModuleController
    Inherits WorkItemController

    ''' <summary>
    ''' Global scope reaches subscribers in any work item. StartWithEligibility reads the
    ''' eligibility flags right after raising this event, so it depends on the handlers having set
    ''' them by the time RaiseEvent returns.
    ''' </summary>
    <EventPublication("CheckIncomeEligibilityPopup", PublicationScope.Global)> _
    Public Event OnPopupCheckEligibility As EventHandler(Of EventArgs)

#Region "PopUp Events"

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one runs on the publisher's thread, not the UI thread. It
    ''' shows the new-member dialog alone, without starting the wizard chain.
    ''' </summary>
    <EventSubscription("New Member", Thread:=ThreadOption.Publisher)> _
    Public Sub onNewMemberPopup(ByVal sender As Object, ByVal e As EventArgs)

        Me.ShowMemberProxy()

    End Sub

    <EventSubscription("ExistingMemberPopUp", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnExistingMember(ByVal sender As Object, ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))

        Dim bpService As IBuildParticipantService
        ' Passing True makes Get throw instead of returning Nothing when no
        ' IBuildParticipantService is registered; ModuleInitializer.AddServices registers it.
        bpService = Me.WorkItem.Services.Get(Of IBuildParticipantService)(True)

        ' e.Data is a plain Boolean, so the Nullable passed on is never Nothing and
        ' StartWithMemberProxy takes the existing-member branch.
        Me.StartWithMemberProxy(bpService, e.Data)

    End Sub

    <EventSubscription("Choose Family ID", Thread:=ThreadOption.UserInterface)> _
    Public Sub onChooseFamilyPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim info As New DialogSmartPartInfo
        info.Title = "Choose Family ID"
        ' With ControlBox off, the dialog has no title-bar close button, so it must be closed from
        ' inside the view.
        info.ControlBox = False
        Dim view As ChooseFamilyID
        view = Me.ShowViewInWorkspace(Of ChooseFamilyID)(info, "ModalWindows")
        ' Removing the view after the call keeps finished dialog views from staying registered in
        ' the work item; every dialog handler here follows the same show-then-remove order.
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

    <EventSubscription("Choose Person ID", Thread:=ThreadOption.UserInterface)> _
    Public Sub onChoosePersonPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim info As New DialogSmartPartInfo
        info.Title = "Choose Person ID"
        info.ControlBox = False
        Dim view As ChoosePersonID
        view = Me.ShowViewInWorkspace(Of ChoosePersonID)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

    <EventSubscription("Dual Particpant Search", Thread:=ThreadOption.UserInterface)> _
    Public Sub onDualParticpantSearchPopup(ByVal sender As Object, ByVal e As EventArgs)

        ' The handlers from here to onEnrollmentPopup show a single wizard step without reading
        ' ParticipantWizardFlowActionResult, so no further step follows when the dialog closes.
        Me.SearchForDualParticipant()

    End Sub
    <EventSubscription("Particpant Category", Thread:=ThreadOption.UserInterface)> _
    Public Sub onParticpantCategoryPopup(ByVal sender As Object, ByVal e As EventArgs)

        Me.AssignCategory()

    End Sub
    <EventSubscription("Application", Thread:=ThreadOption.UserInterface)> _
    Public Sub onApplicationPopup(ByVal sender As Object, ByVal e As EventArgs)

        Me.CreateApplication()

    End Sub
    <EventSubscription("Enrollment", Thread:=ThreadOption.UserInterface)> _
    Public Sub onEnrollmentPopup(ByVal sender As Object, ByVal e As EventArgs)

        Me.Enroll()

    End Sub

    <EventSubscription("ChangeMemberType", Thread:=ThreadOption.UserInterface)> _
    Public Sub onChangeMemberTypePopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim info As New DialogSmartPartInfo
        info.Title = "Change Member Type"
        info.ControlBox = False
        Dim view As ChangeMemberType
        view = Me.ShowViewInWorkspace(Of ChangeMemberType)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

    <EventSubscription("Aliases", Thread:=ThreadOption.UserInterface)> _
    Public Sub onAliasesPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim info As New DialogSmartPartInfo
        info.Title = "Aliases"
        info.ControlBox = False
        Dim view As Aliases
        view = Me.ShowViewInWorkspace(Of Aliases)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

    <EventSubscription("WICStatusHistory", Thread:=ThreadOption.UserInterface)> _
    Public Sub onWICStatusHistoryPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim info As New DialogSmartPartInfo
        info.Title = "WIC Status History"
        info.ControlBox = False
        Dim view As WICStatusHistory
        view = Me.ShowViewInWorkspace(Of WICStatusHistory)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

    <EventSubscription("FamilyMemberHistory", Thread:=ThreadOption.UserInterface)> _
    Public Sub onFamilyHistoryPopup(ByVal sender As Object, ByVal e As EventArgs)

        Dim info As New DialogSmartPartInfo
        info.Title = "Participant History"
        info.ControlBox = False
        Dim view As FamilyMemberHistory
        view = Me.ShowViewInWorkspace(Of FamilyMemberHistory)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

    <EventSubscription("ProxyEndorserApprovalHistory", Thread:=ThreadOption.UserInterface)> _
    Public Sub onHistoryPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim info As New DialogSmartPartInfo
        info.Title = "Family Member History"
        info.ControlBox = False
        Dim view As EndorserProxyHistory
        view = Me.ShowViewInWorkspace(Of EndorserProxyHistory)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub
    <EventSubscription("CopyCompletedNtrnEdu", Thread:=ThreadOption.UserInterface)> _
    Public Sub onCopyCompletedNtrnEdu(ByVal sender As Object, ByVal e As EventArgs(Of TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cCompletedNtrEd))
        ' The state entry is written before ShowViewInWorkspace, so it is already in place for as
        ' long as the dialog is open.
        Me.WorkItem.State("Ntreduobj") = e.Data
        Dim info As New DialogSmartPartInfo
        info.Title = "Copy"
        info.ControlBox = False
        Dim view As CopyCompletedNtrnEdu
        view = Me.ShowViewInWorkspace(Of CopyCompletedNtrnEdu)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

    <EventSubscription("CopyFamilyPlanPopup", Thread:=ThreadOption.UserInterface)> _
    Public Sub onCopyFamilyCompletedNtrnEdu(ByVal sender As Object, ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyCarePlan))
        ' "craeteobj" is shared with onCopyNutritionGoals. The value under StateName.LevelType
        ' tells which type was stored there: Family for a family care plan, Individual for a
        ' participant care plan.
        Me.WorkItem.State("craeteobj") = e.Data
        Me.WorkItem.State(StateName.LevelType) = StateName.Family
        Dim info As New DialogSmartPartInfo
        info.Title = "Nutrition Education"
        info.ControlBox = False
        Dim view As CopyCompletedFamilyNtrnEdu
        view = Me.ShowViewInWorkspace(Of CopyCompletedFamilyNtrnEdu)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

    <EventSubscription("CopyNutritionGoals", Thread:=ThreadOption.UserInterface)> _
    Public Sub onCopyNutritionGoals(ByVal sender As Object, ByVal e As EventArgs(Of TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipantCarePlan))
        Me.WorkItem.State("craeteobj") = e.Data
        ' StateName.LevelType must be set along with "craeteobj". Otherwise a Family left from an
        ' earlier family plan copy would still be in state.
        Me.WorkItem.State(StateName.LevelType) = StateName.Individual
        Dim info As New DialogSmartPartInfo
        info.Title = "Copy Goals"
        info.ControlBox = False
        Dim view As CopyNutritionEducationGoals
        view = Me.ShowViewInWorkspace(Of CopyNutritionEducationGoals)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

    <EventSubscription("CareFamilyPlanPrintPopup", Thread:=ThreadOption.UserInterface)> _
    Public Sub onCarePlanPrintPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim info As New DialogSmartPartInfo
        info.Title = "Care Plan Print"
        info.ControlBox = False
        Dim view As CarePlanFamilyPrint
        view = Me.ShowViewInWorkspace(Of CarePlanFamilyPrint)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

    <EventSubscription("CarePlanPrintPopup", Thread:=ThreadOption.UserInterface)> _
    Public Sub CarePlanPrintPopup(ByVal sender As Object, ByVal e As EventArgs)
        Dim info As New DialogSmartPartInfo
        info.Title = "Care Plan Print"
        info.ControlBox = False
        Dim view As CarePlanPrint
        view = Me.ShowViewInWorkspace(Of CarePlanPrint)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)
    End Sub

    <EventSubscription("NutritionEducationPopup", Thread:=ThreadOption.UserInterface)> _
    Public Sub onShowNutritionEdu(ByVal sender As Object, ByVal e As EventArgs)

        Dim dialogInfo As New DialogSmartPartInfo
        dialogInfo.Title = ""
        dialogInfo.ControlBox = False

    End Sub
#End Region


    <EventSubscription("Build Participant", Thread:=ThreadOption.UserInterface)> _
    Public Sub BuildParticipant(ByVal sender As Object, ByVal e As EventArgs)

        Dim buildService As IBuildParticipantService
        buildService = Me.WorkItem.Services.Get(Of IBuildParticipantService)(True)

        ' Passing Nothing sends StartWithMemberProxy to the new-member dialog. The whole wizard
        ' then runs inside this call and returns only when some step's result falls into a Case
        ' Else.
        Me.StartWithMemberProxy(buildService, Nothing)

    End Sub

    <EventSubscription("Show HIE Data", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowHIEData(ByVal sender As Object, ByVal e As EventArgs)

        Dim info As New DialogSmartPartInfo

        info.Title = "HIE Data"
        info.ControlBox = False
        Dim view As HIEDataDisplay
        view = Me.ShowViewInWorkspace(Of HIEDataDisplay)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)

    End Sub

#Region "Build Participant Methods"
    ''' <summary>
    ''' First wizard step. Trace: MakeParticipant → dual search; AssignCategory → category;
    ''' CreateApplication → application; Enroll → enrollment. Any other result at enrollment unwinds
    ''' every nested call. A "Back" result re-enters an earlier step by a fresh call, so each
    ''' back-and-forth adds stack depth.
    ''' </summary>
    Private Sub StartWithMemberProxy(ByVal service As IBuildParticipantService, ByVal viewLevel As Nullable(Of Boolean))


        ' Nothing means a fresh build, which shows the "New Member/Proxy" dialog. A value means an
        ' existing member, which shows "Member/Proxy" with that value stored in state.
        If viewLevel Is Nothing Then
            Me.ShowMemberProxy()
        Else
            ShowExistingMemberProxy(viewLevel.Value)
        End If

        ' Only MakeParticipant moves the wizard on. Any other value, including one left over from
        ' an earlier step, ends the chain here.
        Select Case service.ParticipantWizardFlowActionResult
            Case BusinessEntities.ParticipantWizrdFlowAction.MakeParticipant
                Me.StartWithDualParticipant(service)
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Second step. The result the dialog leaves in the service decides whether the wizard moves
    ''' forward, goes back, or stops.
    ''' </summary>
    Private Sub StartWithDualParticipant(ByVal service As IBuildParticipantService)


        Me.SearchForDualParticipant()

        Select Case service.ParticipantWizardFlowActionResult
            Case BusinessEntities.ParticipantWizrdFlowAction.AssignCategory
                Me.StartWithCategory(service)

            Case BusinessEntities.ParticipantWizrdFlowAction.BackToMemberProxy
                ' Going back passes False rather than Nothing, so the member step reopens as the
                ' existing-member dialog with False stored in state.
                Me.StartWithMemberProxy(service, False)

            Case Else


        End Select
    End Sub
    ''' <summary>
    ''' Third step, and the only one with three outcomes: back to the dual search, on to the
    ''' eligibility check, or straight to the application.
    ''' </summary>
    Private Sub StartWithCategory(ByVal service As IBuildParticipantService)


        Me.AssignCategory()

        Select Case service.ParticipantWizardFlowActionResult
            Case BusinessEntities.ParticipantWizrdFlowAction.BackToDualParticipantSearch
                Me.StartWithDualParticipant(service)

            Case BusinessEntities.ParticipantWizrdFlowAction.CheckEligibility
                Me.StartWithEligibility(service)

            Case BusinessEntities.ParticipantWizrdFlowAction.CreateApplication
                Me.StartWithApplication(service)

            Case Else


        End Select

    End Sub


    ''' <summary>
    ''' The eligibility step has no dialog of its own here. It raises a global event, then acts on
    ''' flags that the event's handlers leave on the clinic services data module service.
    ''' </summary>
    Private Sub StartWithEligibility(ByVal service As IBuildParticipantService)
        RaiseEvent OnPopupCheckEligibility(Me, New EventArgs)
        Dim EService As ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService

        EService = Me.WorkItem.Services.Get(Of ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService)(True)

        ' The IsNot Nothing test comes first so that an unset flag is never compared. Both Nothing
        ' and False fall through to the application step.
        If EService.EligibilityCheckActionTaken IsNot Nothing AndAlso EService.EligibilityCheckActionTaken = True Then

            ' On this branch the wizard calls no further step. After the check runs and the flags
            ' are cleared, the chain unwinds.
            EService.CheckMemberEligibility(EService.CurrentFamilyMember)

        Else
            Me.StartWithApplication(service)

        End If


        ' Clearing both flags after every run means the next eligibility step starts with no
        ' action recorded. Without this, an old True would trigger the check again without any
        ' handler setting it.
        EService.EligibilityCheckIsEligible = Nothing
        EService.EligibilityCheckActionTaken = Nothing

    End Sub

    ''' <summary>
    ''' Fourth step. BackToCategory reopens the category step, Enroll moves on, and anything else
    ''' ends the wizard.
    ''' </summary>
    Private Sub StartWithApplication(ByVal Service As IBuildParticipantService)


        Me.CreateApplication()
        Select Case Service.ParticipantWizardFlowActionResult

            Case BusinessEntities.ParticipantWizrdFlowAction.BackToCategory
                Me.StartWithCategory(Service)
            Case BusinessEntities.ParticipantWizrdFlowAction.Enroll
                Me.StartWithEnrollment(Service)
            Case Else


        End Select

    End Sub
    ''' <summary>
    ''' Final step. Only BackToApplication continues, by reopening the application step; any other
    ''' result ends the wizard.
    ''' </summary>
    Private Sub StartWithEnrollment(ByVal service As IBuildParticipantService)

        Me.Enroll()
        Select Case service.ParticipantWizardFlowActionResult
            Case BusinessEntities.ParticipantWizrdFlowAction.BackToApplication
                Me.StartWithApplication(service)
            Case Else

        End Select

    End Sub
#End Region

#Region "Controller Methods"

    Private Sub ShowMemberProxy()
        Dim info As New DialogSmartPartInfo
        info.Title = "New Member/Proxy"
        info.ControlBox = False
        Dim view As NewMember
        view = Me.ShowViewInWorkspace(Of NewMember)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' Reuses the NewMember view under a different title. It passes viewLevel to the view only
    ''' through work-item state.
    ''' </summary>
    Private Sub ShowExistingMemberProxy(ByVal viewLevel As Boolean)

        Dim info As New DialogSmartPartInfo
        info.Title = "Member/Proxy"
        info.ControlBox = False
        ' The key is the string produced by CStr(True). The value written here overwrites whatever
        ' an earlier call stored under it.
        Me.WorkItem.State(CStr(True)) = viewLevel
        Dim view As NewMember
        view = Me.ShowViewInWorkspace(Of NewMember)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)
    End Sub

    Private Sub SearchForDualParticipant()
        Dim info As New DialogSmartPartInfo
        info.Title = "Dual Participant Search"
        info.ControlBox = False
        Dim view As DualParticipantSearch
        view = Me.ShowViewInWorkspace(Of DualParticipantSearch)(info, "ModalWindows")
        Me.WorkItem.SmartParts.Remove(view)
    End Sub

    Private Sub AssignCategory()
        Dim info As New DialogSmartPartInfo
        info.Title = "Participant Category"
        info.ControlBox = False
        Dim view As ParticipantCategory
        view = Me.ShowViewInWorkspace(Of ParticipantCategory)(info, "ModalWindows")

        Me.WorkItem.SmartParts.Remove(view)
    End Sub

    Private Sub CheckEligibility()
    End Sub
    Private Sub CreateApplication()
        Dim info As New DialogSmartPartInfo
        info.Title = "Application"
        info.ControlBox = False
        Dim view As Application
        view = Me.ShowViewInWorkspace(Of Application)(info, "ModalWindows")

        Me.WorkItem.SmartParts.Remove(view)
    End Sub
    Private Sub Enroll()
        Dim info As New DialogSmartPartInfo
        info.Title = "Enrollment"
        info.ControlBox = False
        Dim view As Enrollment
        view = Me.ShowViewInWorkspace(Of Enrollment)(info, "ModalWindows")

        Me.WorkItem.SmartParts.Remove(view)

    End Sub


#End Region

End Class
