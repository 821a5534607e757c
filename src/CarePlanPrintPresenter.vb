' Presenter behind the care-plan print popup: it loads the current print data from the clinic
' services module, checks the view's date range, and sends a print request to the UI output
' service. OnViewReady must run first, because it fills _plan and the modal workspace that
' Validate and PrintRequest use. Validate writes at most one error to the view's status bar and
' sets the workspace's CanClose to its result. PrintRequest turns the view's dates and the plan's
' identifiers and headers into string parameters for the output controller.
Option Explicit On
Imports TALMEBEX.UIOutPutController.Interface
Imports ClinicDataModule = TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports ClinicServicesModule = TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.UIOutPutController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.UI
Imports Microsoft.Practices.CompositeUI

Public Class CarePlanPrintPresenter
    Inherits Presenter(Of ICarePlanPrint)
    Private _uiOutputController As IUIOutputService
    Public _plan As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom.CarePlanParticipantPrint
    Public _currprintcp As New TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipantCarePlan
    Private _translator As IEntityTranslatorService
    Private _myWorkSpace As WindowWorkspace

    Public Sub New(<ServiceDependency()> ByVal translator As IEntityTranslatorService)
        _translator = translator
    End Sub

    <ServiceDependency()> _
    Public WriteOnly Property UIOutputController() As IUIOutputService
        Set(ByVal Value As IUIOutputService)
            _uiOutputController = Value
        End Set
    End Property

    Public ReadOnly Property Data() As ClinicDataModule.Custom.CarePlanParticipantPrint
        Get
            Return _plan
        End Get
    End Property

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        ' Assumes a workspace named "ModalWindows" is registered and is a WindowWorkspace;
        ' Validate later sets its CanClose.
        _myWorkSpace = CType(WorkItem.Workspaces("ModalWindows"), WindowWorkspace)
        Dim MyServices As ClinicServicesModule.IClinicServicesDataModuleService
        MyServices = WorkItem.Services.Get(Of ClinicServicesModule.IClinicServicesDataModuleService)()
        _plan = MyServices.CurrentCarePlanParticipantPrint

    End Sub


    Public Function Validate() As Boolean
        Dim ErrMessageService As ErrorMessageController.Interface.Services.IErrorMessageService
        ErrMessageService = WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)

        Dim isValid As Boolean = True
        ' Clears any earlier message first, so a passing check leaves the status bar empty.
        View.StatusBarError = ""
        Dim MyServices As ClinicServicesModule.IClinicServicesDataModuleService
        MyServices = WorkItem.Services.Get(Of ClinicServicesModule.IClinicServicesDataModuleService)()

        ' request very basic validation
        If View.StartDate = DateTime.MinValue Then 'must have a date range 
            isValid = False
            Dim objErr As ErrorMessageController.Interface.BusinessEntities.cErrorMessage
            objErr = ErrMessageService.GetErrorMessage(9001)
            View.StatusBarError = objErr.PublicErrorCd.ToString & " " & String.Format(objErr.PublicErrorDc, "Start Date")
        ElseIf View.EndDate = DateTime.MinValue Then 'must have a date range 
            isValid = False
            Dim objErr As ErrorMessageController.Interface.BusinessEntities.cErrorMessage
            objErr = ErrMessageService.GetErrorMessage(9001)
            View.StatusBarError = objErr.PublicErrorCd.ToString & " " & String.Format(objErr.PublicErrorDc, "End Date")
        End If

        If isValid Then


            ' Only the calendar dates are compared, ignoring time. A start of 10 March 14:00 and
            ' an end of 10 March 09:00 have equal dates, so they pass this check.
            If View.StartDate.Date > View.EndDate.Date Then
                isValid = False
                ' date range must be valid
                Dim objErr As ErrorMessageController.Interface.BusinessEntities.cErrorMessage
                objErr = ErrMessageService.GetErrorMessage(9097)
                View.StatusBarError = objErr.PublicErrorCd.ToString & " " & String.Format(objErr.PublicErrorDc, "End Date", "Start Date")
            Else

                ' Counts the participant's care plans whose recorded date falls inside the range,
                ' inclusive at both ends. A plan recorded on the end date counts, and with no
                ' plans in the list the count stays 0.
                Dim carePlanCtr As Integer = 0

                If MyServices.CurrentParticipant.cParticipantCarePlanList.Count > 0 Then
                    For Each t As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipantCarePlan In MyServices.CurrentParticipant.cParticipantCarePlanList
                        If Not View.StartDate = DateTime.MinValue And Not View.EndDate = DateTime.MinValue Then ' if not min date
                            If t.RecordedDt.Date >= View.StartDate.Date And t.RecordedDt.Date <= View.EndDate.Date Then
                                carePlanCtr += 1
                            End If
                        End If
                    Next
                End If

                ' A well-formed range that holds no care plans still fails, so there is never a
                ' print request for an empty range.
                If carePlanCtr = 0 Then
                    isValid = False
                    ' there must be care plans in the date range
                    Dim objErr As ErrorMessageController.Interface.BusinessEntities.cErrorMessage
                    objErr = ErrMessageService.GetErrorMessage(9032)
                    View.StatusBarError = objErr.PublicErrorCd.ToString & " " & String.Format(objErr.PublicErrorDc)

                End If
            End If
        End If
        ' Every call updates CanClose, including the calls made from the picker events, so the
        ' workspace's close permission follows the latest result.
        _myWorkSpace.CanClose = isValid
        Return isValid

    End Function

    ''' <summary>
    ''' All parameters are passed as strings. The dates are reduced to their date part in
    ''' month/day/year order, and the slashes follow the current culture's date separator.
    ''' </summary>
    Public Sub PrintRequest()
        Try
            Dim para As New Dictionary(Of Object, Object)
            para.Add("@partID", _plan.ParticipantID.ToString())
            para.Add("@startDate", View.StartDate.Date.ToString("MM/dd/yyyy"))
            para.Add("@endDate", View.EndDate.Date.ToString("MM/dd/yyyy"))
            para.Add("@leftHeader", _plan.LeftHeader.ToString())
            para.Add("@rightHeader", _plan.RightHeader.ToString())

            _uiOutputController.PrintUIOutput(29, para)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' The view is closed before it is disposed, and the presenter disposes itself last.
    ''' </summary>
    Public Sub OnCloseView()
        CloseView()
        If TypeOf (Me.View) Is IDisposable Then
            CType(Me.View, IDisposable).Dispose()
        End If
        Dispose()
    End Sub


End Class
