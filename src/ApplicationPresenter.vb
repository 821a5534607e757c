' Presenter for a modal step that creates a participant application and then either steps back to
' category selection or goes on to enrollment. OnViewReady locks the "ModalWindows" workspace
' against closing, builds a new application with a pending participant status and attaches it to
' the first participant of the current family member. Validate checks the application in a fixed
' order, writes each error it finds to the view's status bar, and returns True only when nothing
' failed. ParticipantCategoryPopUp and EnrollmentPopUp unlock the workspace, record the wizard's
' next action on the build-participant service, and close and dispose the view and this presenter.
' System parameters are fetched from the parameter service each time one of the parameter
' properties is read.
Imports System.Text
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.EnterpriseLibrary.Validation

Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicProxyService

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.PopUpModule.Services

Public Class ApplicationPresenter
    Inherits Presenter(Of IApplication)
    Private _strErrorMsg As New StringBuilder
    Private _errorService As IErrorMessageService
    Private _datamodule As IClinicServicesDataModuleService
    Private _clinicService As IClinicProxyService


    ''' <summary>
    ''' Taken from the data module in OnViewReady. Validate and the pop-up actions use this object
    ''' as the source of birth date, participant type and age.
    ''' </summary>
    Private _familyMember As cFamilyMember
    Private _familyEntity As cBenefitFamilyDatasetEntity
    Private _codeService As ICodeService
    Private _systemParmService As SystemParameterController.Interface.Services.ISystemParameterService
    ''' <summary>
    ''' The application created in OnViewReady. ParticipantCategoryPopUp removes this exact instance
    ''' again when the user goes back to category selection.
    ''' </summary>
    Private _application As cApplication

    ''' <summary>
    ''' Modal workspace. Its CanClose stays False from OnViewReady until one of the two pop-up
    ''' actions sets it back to True before closing.
    ''' </summary>
    Private _myWorkSpace As WindowWorkspace

    ''' <summary>
    ''' Fire Event when the modal window is closed. 
    ''' </summary>
    ''' <remarks></remarks>
    <EventPublication("Particpant Category", PublicationScope.Global)> _
    Public Event LoadParticipantCategoryPopUp As EventHandler(Of EventArgs)

    <EventPublication("Enrollment", PublicationScope.Global)> _
    Public Event LoadEnrollmentPopUp As EventHandler(Of EventArgs)


    ''' <summary>
    ''' Use this event to initiate your view.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub OnViewReady()
        ' The cast assumes the "ModalWindows" workspace exists and is a WindowWorkspace; any other
        ' workspace type makes CType throw.
        _myWorkSpace = CType(WorkItem.Workspaces.Item("ModalWindows"), WindowWorkspace)
        _myWorkSpace.CanClose = False

        _familyMember = _datamodule.CurrentFamilyMember


        _application = New cApplication(True)
        ' Only the first entry of cParticipantList is used, here and in the rest of the presenter,
        ' so the family member must have at least one participant.
        _application.Part_ID = _familyMember.cParticipantList(0).ID


        'Assign the Participant Status to the Category.
        Dim PStatus As New cParticipantStatus(True, _application.ID)
        ' Padding to four characters and then cutting to four keeps codes fixed-width, so "P"
        ' becomes "P" followed by three spaces.
        PStatus.WICStatusCd = "P".PadRight(4).Substring(0, 4)
        ' The same padding turns "APP" into "APP" plus one trailing space.
        PStatus.ChangeReasonCd = "APP".PadRight(4).Substring(0, 4)
        _application.cParticipantStatusList.Add(PStatus)

        'Add the application to the participant. 
        If _familyMember.cParticipantList(0).cApplicationList.Count > 0 Then
            'Validate the application here. 
            Dim aParam As New Hashtable
            ' The lookup key is the participant ID, which is the same value assigned to
            ' _application.Part_ID above.
            aParam.Add("Part_Id", _familyMember.cParticipantList(0).ID)
            ' The new application is added only when this lookup returns Nothing. Otherwise the
            ' existing list is left unchanged and _application stays unattached.
            If _familyMember.cParticipantList(0).cApplicationList.FindFirstInTheList(aParam) Is Nothing Then
                _familyMember.cParticipantList(0).cApplicationList.Add(_application)
            End If
        Else
            ' With an empty application list there is nothing to look up, so the application is
            ' added directly.
            _familyMember.cParticipantList(0).cApplicationList.Add(_application)
        End If


        MyBase.OnViewReady()
    End Sub

    ''' <summary>
    ''' The Page to initiate the establishment workflow to enroll the particpant.
    ''' </summary>
    ''' <param name="dataModule">IClinicServicesDataModuleService is injected at runtime</param>
    ''' <remarks></remarks>
    Public Sub New(<ServiceDependency()> ByVal dataModule As IClinicServicesDataModuleService, _
                    <ServiceDependency()> ByVal codeService As ICodeService)
        'This is used to get the reference of the data module Service.
        _datamodule = dataModule
        ' Both services are supplied by the CompositeUI container through the ServiceDependency
        ' attributes on the parameters.
        _codeService = codeService
    End Sub

    ''' <summary>
    ''' Property injection: the container sets this after construction, so the parameter properties
    ''' below must not be read from the constructor.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property SystemParmService() As SystemParameterController.Interface.Services.ISystemParameterService
        Set(ByVal value As SystemParameterController.Interface.Services.ISystemParameterService)
            _systemParmService = value
        End Set
    End Property

    Public ReadOnly Property IsPreCertify() As Boolean
        Get
            Dim blnPreCertify As Boolean
            Dim sysBooleanParm As SystemParameterController.Interface.BusinessEntities.cSystemParameter
            sysBooleanParm = _systemParmService.GetSystemParameter("ClinicServices.Application.UsePrecertify")
            ' A missing parameter counts as False; otherwise the character value is compared with
            ' "YES" through EqualsMe.
            blnPreCertify = If(sysBooleanParm Is Nothing, False, sysBooleanParm.CharacterValue.EqualsMe("YES"))
            Return blnPreCertify
        End Get
    End Property


    Public ReadOnly Property PrecertMaxDays() As Integer
        Get
            ' Read from the service on every access, so Validate can fetch it more than once in a
            ' single call.
            Return _systemParmService.GetSystemParameter("ClinicServices.MaxAgeDaysInfantPrecert").IntegerValue
        End Get
    End Property
    Public ReadOnly Property FoodIssuanceCycle() As String
        Get
            Return _systemParmService.GetSystemParameter("FI.FoodIssuanceCycle").CharacterValue
        End Get
    End Property

    ''' <summary>
    ''' Get the Family Member From the DataModule.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FamilyMember() As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember
        Get
            Return _familyMember
        End Get
    End Property

    ''' <summary>
    ''' Get the Family Entity bust have to map the Family dataset to the busines entity.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Data() As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamilyDatasetEntity
        Get
            Return _familyEntity
        End Get
    End Property


    ''' <summary>
    ''' Validate Data
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Validate(ByVal item As cApplication, ByVal VOC As Boolean, _
                             ByVal PreCertify As Boolean) As Boolean

        Dim Return_Value As Boolean
        Dim results As ValidationResults
        'First Validate the business rule
        results = Validation.Validate(Of cApplication)(item)
        Dim errorService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim msg As String = String.Empty

        ' With Select Case True, the first Case whose condition is true runs and the rest are
        ' skipped, so at most one VOC error is reported per call. When VOC is True the PreCertify
        ' checks are skipped.
        If VOC Then
            'Check the Cert Start and End Date to see if it is less then the person birth date. 
            Select Case True
                ' The birth-date comparisons come first. Each one guards with HasValue and a
                ' family member null check, so a missing date falls through to the required-field
                ' cases below.
                Case (item.VOCLastCertBegDt.HasValue AndAlso
                   Not (_familyMember Is Nothing) AndAlso
                    _familyMember.BirthDt.HasValue) AndAlso
                    item.VOCLastCertBegDt.Value.Date < _familyMember.BirthDt.Value.Date
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9022)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Certification Start Date", "Birthdate")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True

                Case (item.VOCBenefitStartDt.HasValue AndAlso
                   Not (_familyMember Is Nothing) AndAlso
                    _familyMember.BirthDt.HasValue) AndAlso
                    item.VOCBenefitStartDt.Value.Date < _familyMember.BirthDt.Value.Date
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9022)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Last Benefit Start Date", "Birthdate")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True

                ' Error 9001 is used for each missing required VOC date; the field label fills the
                ' first placeholder of the message.
                Case item.VOCLastCertBegDt.HasValue = False
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9001)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Certification Start Date")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True

                Case item.VOCLastCertEndDt.HasValue = False
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9001)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Certification End Date")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True


                Case item.VOCBenefitStartDt.HasValue = False
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9001)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Last Benefits Start Date")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True

                    'cannot be a future date
                Case item.VOCBenefitStartDt.HasValue AndAlso item.VOCBenefitStartDt.Value.Date > Date.Today = True
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9024)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Last Benefits Start Date")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True

                ' Benefit start must lie in the half-open range from cert start to cert end. For
                ' example, with cert start on day 1 and cert end on day 30, a benefit start on day
                ' 30 fails because the end date itself is excluded.
                Case (item.VOCBenefitStartDt.HasValue AndAlso item.VOCLastCertBegDt.HasValue AndAlso item.VOCLastCertEndDt.HasValue) AndAlso
                    (item.VOCBenefitStartDt.Value.Date < item.VOCLastCertBegDt.Value.Date OrElse item.VOCBenefitStartDt.Value.Date >= item.VOCLastCertEndDt.Value.Date)
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9009)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Last Benefits Start Date", "Certification Start Date", "Certification End Date")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True

                Case item.VOCBenefitEndDt.HasValue = False
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9001)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Last Benefits End Date")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True

                    'cannot be a future date
                Case item.VOCLastCertBegDt.HasValue AndAlso item.VOCLastCertBegDt.Value.Date > Date.Today = True
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9024)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Certification Start Date")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True

                    'cannot be a past date
                Case item.VOCLastCertEndDt.HasValue AndAlso item.VOCLastCertEndDt.Value.Date < Date.Today = True
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9023)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Certification End Date")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True

                    'cert end date must be after start date
                Case (item.VOCLastCertEndDt.HasValue AndAlso item.VOCLastCertBegDt.HasValue) AndAlso
                    item.VOCLastCertEndDt.Value.Date < item.VOCLastCertBegDt.Value.Date
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9022)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Certification End Date", "Certification Start Date")

                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True

                    'benefit end date must be after start date
                Case (item.VOCBenefitStartDt.HasValue AndAlso item.VOCBenefitEndDt.HasValue) AndAlso
                    item.VOCBenefitEndDt.Value.Date < item.VOCBenefitStartDt.Value.Date
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9022)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Last Benefits End Date", "Last Benefits Start Date")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True
            End Select

        ElseIf PreCertify Then

            'Make sure that only participants types of 'P' and 'I' can be precertified.
            If _familyMember.cParticipantList(0).cParticipantTypeList(0).ParticipantTypeCD.Trim <> "P" _
                AndAlso _familyMember.cParticipantList(0).cParticipantTypeList(0).ParticipantTypeCD.Trim <> "I" Then

                Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(20006)
                ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Participant", PrecertMaxDays.ToString)
                View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                Return_Value = True

            End If

            'If this is an 'I' type - make sure it's not more than PrecertMaxDays
            If Not Return_Value _
                AndAlso _familyMember.cParticipantList(0).cParticipantTypeList(0).ParticipantTypeCD.Trim = "I" _
                AndAlso _familyMember.cParticipantList(0).AgeInDays > PrecertMaxDays Then

                Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(20006)
                ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Participant", PrecertMaxDays.ToString)
                View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                Return_Value = True

            End If
        End If

        ' Sanctions are read from the data module's current family member, not from the copy
        ' cached in _familyMember. The check is skipped when an earlier error was already found.
        If Return_Value = False AndAlso _datamodule.CurrentFamilyMember.cParticipantList(0).IsDisqualifiedStatus Then
            For Each sanction As cParticipantSanction In _datamodule.CurrentFamilyMember.cParticipantList(0).cParticipantSanctionList
                ' The first sanction whose end date is after the application date fails
                ' validation, and the loop stops there.
                If sanction.EndDt.Date > item.ApplicationDt.Date Then
                    Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(9008)
                    ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "Sanctions End Date", "Application Date")
                    View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                    Return_Value = True
                    Exit For
                End If
            Next
        End If

        'Show the first business rule error if the data is not valid. 
        If Return_Value = False Then
            ' Only the first business-rule result is shown. Its Message must be a numeric error
            ' ID, because Convert.ToInt32 throws on non-numeric text, and its Parameters fill the
            ' message's placeholders.
            For Each result As WICValidationResult In results
                Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(Convert.ToInt32(result.Message))
                ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, result.Parameters)
                View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                Return_Value = True
                Exit For
            Next
        End If

        'TFS 10501

        If item.VOCLastCertEndDt.HasValue AndAlso (FoodIssuanceCycle.EqualsMe("CALENDAR")) Then
            Dim certEndDate As Date = item.VOCLastCertEndDt.Value.Date
            If Not certEndDate.Equals(GetMonthLastDay(item.VOCLastCertEndDt.Value.DateTime).Date) Then
                Dim ErrorMessage As cErrorMessage = errorService.GetErrorMessage(10040)
                ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc)
                View.SetStatusBarError(ErrorMessage.PublicErrorCd.ToString() + " " + ErrorMessage.PublicErrorDc)
                Return_Value = True
            End If
        End If

        ' msg stays empty in this method, so the result is simply True when no check set
        ' Return_Value.
        Return msg.Length = 0 AndAlso Not Return_Value
    End Function

    ''' <summary>
    ''' Going back to category selection removes the application added in OnViewReady, so the
    ''' participant keeps no draft from this step.
    ''' </summary>
    Public Sub ParticipantCategoryPopUp()
        _myWorkSpace.CanClose = True

        _familyMember.cParticipantList(0).cApplicationList.Remove(_application)
        ' The flow result is stored on the build-participant service, and the wizard reads it
        ' after this modal window closes.
        WorkItem.Services.Get(Of IBuildParticipantService)(True).ParticipantWizardFlowActionResult = BusinessEntities.ParticipantWizrdFlowAction.BackToCategory
        OnCloseView()
    End Sub

    Public Sub EnrollmentPopUp()
        _myWorkSpace.CanClose = True
        ' Unlike going back, enrolling keeps the application on the participant.
        WorkItem.Services.Get(Of IBuildParticipantService)(True).ParticipantWizardFlowActionResult = BusinessEntities.ParticipantWizrdFlowAction.Enroll
        OnCloseView()
    End Sub

    Public Function GetMonthLastDay(ByVal dCurrDate As Date) As Date
        Dim dDate As Date = dCurrDate
        ' DaysInMonth accounts for leap years, so any date in February of a leap year gives day
        ' 29.
        Dim numDaysInMonth As Integer = DateTime.DaysInMonth(dDate.Year, dDate.Month)
        Return DateSerial(dDate.Year, dDate.Month, numDaysInMonth)
    End Function

    ''' <summary>
    ''' The order matters: the view is closed first, then disposed if it implements IDisposable,
    ''' then the presenter disposes itself. Nothing on this presenter should be used after this
    ''' call.
    ''' </summary>
    Public Sub OnCloseView()
        MyBase.CloseView()

        'Dispose the reference of the view
        If TypeOf View Is IDisposable Then
            CType(View, IDisposable).Dispose()
        End If

        ' Dispose the reference of the the presenter
        Me.Dispose()

    End Sub


    ''' <summary>
    ''' The Boolean event argument is ignored; the view is closed the same way whatever its value.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        OnCloseView()
    End Sub


End Class
