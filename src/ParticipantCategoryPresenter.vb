' Drives the participant category popup. When the view appears, it prepares the current family
' member's first participant and that participant's category record. It supplies the category
' codes and labels the view shows, and it checks the chosen category against the participant's
' age. It then closes the modal window with a wizard outcome. Every age rule reads the first
' participant of the data module's current family member, so OnViewReady must run first to make
' sure that participant and its category entry exist. The close methods use the ModalWindows
' workspace captured in OnViewReady. They clear its CanClose lock, record the next wizard step on
' the build-participant service, and then dispose the view and the presenter.
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.ServiceBase
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule.Views
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Library.UI
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker

Public Class ParticipantCategoryPresenter
    Inherits Presenter(Of IParticipantCategory)


    Private _strErrorMsg As New System.Text.StringBuilder
    Private _familyEntity As New TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamilyDatasetEntity
    Private _errorService As ErrorMessageController.Interface.Services.IErrorMessageService
    Private _datamodule As ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService
    Private _codeEntity As CodeController.Interface.BusinessEntities.cCodeType
    Private _codeService As CodeController.Interface.Services.ICodeService
    Public _oldCategory As String = String.Empty
    Private _systemParmService As SystemParameterController.Interface.Services.ISystemParameterService
    Private _familyMember As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember
    Private _application As ClinicServicesDataModule.Interface.BusinessEntities.cApplication
    ''' <summary>
    ''' Assigned only in OnViewReady, and all three close methods use it, so they can run only after
    ''' the view has been shown.
    ''' </summary>
    Private _myWorkSpace As WindowWorkspace


    ''' <summary>
    ''' The injected data module is where every other member reads and writes the benefit family,
    ''' the current family member and the current participant.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal dataModule As ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService)
        MyBase.New()
        _datamodule = dataModule

    End Sub

    <ServiceDependency()> _
    Public WriteOnly Property SystemParmService() As SystemParameterController.Interface.Services.ISystemParameterService
        Set(ByVal value As SystemParameterController.Interface.Services.ISystemParameterService)
            _systemParmService = value
        End Set
    End Property

    ''' <summary>
    ''' Published with global scope through the event broker, so subscribers to the topic in any
    ''' work item can receive it.
    ''' </summary>
    <EventPublication("Application", Microsoft.Practices.CompositeUI.EventBroker.PublicationScope.Global)> _
    Public Event LoadApplication As EventHandler(Of EventArgs)

    <EventPublication("Dual Particpant Search", Microsoft.Practices.CompositeUI.EventBroker.PublicationScope.Global)> _
    Public Event LoadParticpantPopUp As EventHandler(Of EventArgs(Of ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember))

    <EventPublication("ExistingMemberPopUp", Microsoft.Practices.CompositeUI.EventBroker.PublicationScope.Global)> _
    Public Event LoadMemberCategoryPopUp As EventHandler(Of EventArgs(Of Boolean))

    Public Overrides Sub OnViewReady()

        ' Setting CanClose to False stops the modal window from closing. Each close method sets it
        ' back to True before it closes the view.
        _myWorkSpace = CType(Me.WorkItem.Workspaces("ModalWindows"), WindowWorkspace)
        _myWorkSpace.CanClose = False

        ' A member with no participants gets a new one built from that member, so the Item(0)
        ' lookups in PartTypeCodes and Validate never hit an empty list.
        If _datamodule.CurrentFamilyMember.cParticipantList.Count = 0 Then
            Dim particpant As New ClinicServicesDataModule.Interface.BusinessEntities.cParticipant(True, _datamodule.CurrentFamilyMember)
            _datamodule.CurrentFamilyMember.cParticipantList.Add(particpant)
        End If
        ' The first participant becomes the data module's current participant, so other code
        ' working on CurrentParticipant edits this same object.
        _datamodule.CurrentParticipant = _datamodule.CurrentFamilyMember.cParticipantList.Item(0)

        ' The first participant also gets one participant type entry, created with that
        ' participant's ID, when it has none yet.
        If _datamodule.CurrentFamilyMember.cParticipantList.Item(0).cParticipantTypeList.Count = 0 Then
            Dim partcateg As New ClinicServicesDataModule.Interface.BusinessEntities.cParticipantType(_datamodule.CurrentFamilyMember.cParticipantList.Item(0).ID)
            _datamodule.CurrentFamilyMember.cParticipantList.Item(0).cParticipantTypeList.Add(partcateg)
        End If

        MyBase.OnViewReady()
    End Sub

    <ServiceDependency()> _
    Public WriteOnly Property CodeService() As CodeController.Interface.Services.ICodeService
        Set(ByVal value As CodeController.Interface.Services.ICodeService)
            _codeService = value
        End Set
    End Property

    Public ReadOnly Property Data() As ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamily
        Get
            Return _datamodule.BenefitFamily
        End Get
    End Property

    Public ReadOnly Property CurrentFamilyMember() As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember
        Get
            Return _datamodule.CurrentFamilyMember
        End Get
    End Property
    Public ReadOnly Property PartTypeCodes() As ClientList(Of CodeController.Interface.BusinessEntities.cCode)
        Get
            Dim result As New ClientList(Of CodeController.Interface.BusinessEntities.cCode)

            ' Select Case True picks the first branch whose condition holds. Age 0 gets the codes
            ' assigned "I" and age 3 gets those assigned "C". Ages above 5 and below 9 match no
            ' branch and get an empty list.
            Select Case True
                Case CurrentFamilyMember.cParticipantList.Item(0).AgeInYears < 1
                    Dim searchfilter As Hashtable = New Hashtable()
                    searchfilter.Add("AssignedCd", "I")
                    ' This overload fills result directly. The branch for age 9 and over uses the
                    ' overload that returns its matches, so results from three filters can be
                    ' appended one after another.
                    Me._codeService.GetCodeList(1).cCodeList.FindIntheList(searchfilter, result)
                Case CurrentFamilyMember.cParticipantList.Item(0).AgeInYears <= 5 AndAlso Not (CurrentFamilyMember.cParticipantList.Item(0).AgeInYears < 1)
                    Dim searchfilter As Hashtable = New Hashtable()
                    searchfilter.Add("AssignedCd", "C")
                    Me._codeService.GetCodeList(1).cCodeList.FindIntheList(searchfilter, result)
                ' For example, age 12 returns the "B" codes first, then the "N" codes, then the
                ' "P" codes, all drawn from code list 1. The filter table is cleared before each
                ' new key is added.
                Case CurrentFamilyMember.cParticipantList.Item(0).AgeInYears >= 9
                    Dim searchfilter As Hashtable = New Hashtable()
                    searchfilter.Add("AssignedCd", "B")
                    result.AddRange(Me._codeService.GetCodeList(1).cCodeList.FindIntheList(searchfilter, False))

                    searchfilter.Clear()
                    searchfilter.Add("AssignedCd", "N")
                    result.AddRange(Me._codeService.GetCodeList(1).cCodeList.FindIntheList(searchfilter, False))

                    searchfilter.Clear()
                    searchfilter.Add("AssignedCd", "P")
                    result.AddRange(Me._codeService.GetCodeList(1).cCodeList.FindIntheList(searchfilter, False))
            End Select

            Return result
        End Get
    End Property

    Public ReadOnly Property EndorserLabel As String
        Get
            Return Me._systemParmService.GetSystemParameter("ClinicServices.HeadofHouseholdLabelToUse").CharacterValue
        End Get
    End Property

    Public ReadOnly Property CheckEligibility() As Boolean
        Get

            Dim sysparam As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            sysparam = Me._systemParmService.GetSystemParameter("ClinicServices.WaitingList.DisplayCheckEligPartCat")
            ' Only a parameter value of YES gives True, ignoring case and surrounding spaces, so "
            ' yes " also gives True. An empty value, or any other text, leaves the Boolean default
            ' of False.
            If Not String.IsNullOrEmpty(sysparam.CharacterValue) Then
                If sysparam.CharacterValue.Trim().ToUpper() = "YES" Then
                    CheckEligibility = True
                    Exit Property
                End If
            End If
        End Get

    End Property

    Public Sub RemoveParticipantAndClose()
        ' Clears the lock set in OnViewReady, then records on the build-participant service that
        ' the wizard should go back to the dual participant search.
        _myWorkSpace.CanClose = True
        Me.WorkItem.Services.Get(Of Services.IBuildParticipantService)(True).ParticipantWizardFlowActionResult = BusinessEntities.ParticipantWizrdFlowAction.BackToDualParticipantSearch
        OnCloseView()

    End Sub

    Public Sub UpdateParticipantAndClose()
        _myWorkSpace.CanClose = True
        ' Same closing order as RemoveParticipantAndClose, but the recorded outcome is to go on
        ' and create an application.
        WorkItem.Services.Get(Of Services.IBuildParticipantService)(True).ParticipantWizardFlowActionResult = BusinessEntities.ParticipantWizrdFlowAction.CreateApplication
        OnCloseView()
    End Sub

    Public Sub UpdateParticipantAndCheckEligibility()
        _myWorkSpace.CanClose = True
        ' The eligibility check type is stored on the data module before the outcome is recorded,
        ' so the step that follows can tell it is checking the current benefit participant.
        _datamodule.CurrentEligibilityCheckType = ClinicServicesDataModule.Interface.Enumerations.EligibilityCheckType.CurrentBenefitParticipant
        WorkItem.Services.Get(Of Services.IBuildParticipantService)(True).ParticipantWizardFlowActionResult = BusinessEntities.ParticipantWizrdFlowAction.CheckEligibility
        OnCloseView()
    End Sub

    Public Function Validate(ByVal item As ClinicServicesDataModule.Interface.BusinessEntities.cParticipantType) As Boolean
        ' Enterprise Library validation runs first. The age rules below run only when it reports
        ' no failures.
        Dim v As ValidationResults = Validation.Validate(Of ClinicServicesDataModule.Interface.BusinessEntities.cParticipantType)(item)
        Dim errorservice As ErrorMessageController.Interface.Services.IErrorMessageService = WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)
        Dim bExitloop As Boolean = False
        Dim message = String.Empty
        Dim partcattype As String = String.Empty
        Dim PartcatAge As String = String.Empty
        For Each r As WICValidationResult In v
            ' Each validation message must be a numeric error ID. A non-numeric message makes
            ' Convert.ToInt32 throw.
            Dim convid As Integer = Convert.ToInt32(r.Message)
            Dim error_message As ErrorMessageController.Interface.BusinessEntities.cErrorMessage = errorservice.GetErrorMessage(convid)
            error_message.PublicErrorDc = String.Format(error_message.PublicErrorDc, r.Parameters)
            Me.View.SetStatusBarError(error_message.PublicErrorCd.ToString() + " " + error_message.PublicErrorDc)
            bExitloop = True
            ' Only the first failure is shown on the status bar, formatted with that failure's
            ' parameters.
            Exit For
        Next
        If bExitloop = False Then
            ' A missing code leaves partcattype empty, and an empty code fails any age rule that
            ' requires "I" or "C".
            If ((Not String.IsNullOrEmpty(item.ParticipantTypeCD))) Then
                partcattype = item.ParticipantTypeCD.Trim()
            End If

            ' Checks the code against the first participant's age. For age 0 with code "C", error
            ' 9033 is shown with "Infant's Age" and False is returned. Age 3 with "C" passes, and
            ' age 12 with "I" fails with "Participant's Age".
            Select Case True
                Case CurrentFamilyMember.cParticipantList.Item(0).AgeInYears < 1 AndAlso partcattype <> "I"
                    PartcatAge = "Infant's Age"
                    Dim error_message As ErrorMessageController.Interface.BusinessEntities.cErrorMessage = errorservice.GetErrorMessage(9033)
                    error_message.PublicErrorDc = String.Format(error_message.PublicErrorDc, PartcatAge)
                    Me.View.SetStatusBarError(error_message.PublicErrorCd.ToString() + " " + error_message.PublicErrorDc)
                    bExitloop = True
                Case CurrentFamilyMember.cParticipantList.Item(0).AgeInYears >= 1 AndAlso CurrentFamilyMember.cParticipantList.Item(0).AgeInYears <= 5 AndAlso partcattype <> "C"
                    PartcatAge = "Child's Age"
                    Dim error_message As ErrorMessageController.Interface.BusinessEntities.cErrorMessage = errorservice.GetErrorMessage(9033)
                    error_message.PublicErrorDc = String.Format(error_message.PublicErrorDc, PartcatAge)
                    Me.View.SetStatusBarError(error_message.PublicErrorCd.ToString() + " " + error_message.PublicErrorDc)
                    bExitloop = True
                ' Age 9 does not enter this case, so at exactly nine any code passes. Ages 6 to 8
                ' are also never checked.
                Case CurrentFamilyMember.cParticipantList.Item(0).AgeInYears > 9
                    If (partcattype = "I" OrElse partcattype = "C") Then
                        PartcatAge = "Participant's Age"
                        Dim error_message As ErrorMessageController.Interface.BusinessEntities.cErrorMessage = errorservice.GetErrorMessage(9033)
                        error_message.PublicErrorDc = String.Format(error_message.PublicErrorDc, PartcatAge)
                        Me.View.SetStatusBarError(error_message.PublicErrorCd.ToString() + " " + error_message.PublicErrorDc)
                        bExitloop = True
                    End If
            End Select

        End If
        ' message is never assigned, so the result is simply whether no error was shown on the
        ' status bar.
        Return (message.Length = 0 AndAlso Not bExitloop)
    End Function

    ''' <summary>
    ''' Closes the view, disposes it when it is disposable, and then disposes the presenter itself.
    ''' The presenter must not be used after this call.
    ''' </summary>
    Public Sub OnCloseView()
        MyBase.CloseView()
        If TypeOf (Me.View) Is IDisposable Then
            CType(Me.View, IDisposable).Dispose()
        End If
        Me.Dispose()


    End Sub

    ''' <summary>
    ''' Closes the view the same way whatever value the Boolean argument carries.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))

        OnCloseView()

    End Sub


End Class
