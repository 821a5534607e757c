' Runs the care plan family print dialog: it reads the current participant print plan from the
' clinic services data module, checks the dates entered on the view, and sends a print request
' through the output service. OnViewReady must run before Validate or PrintRequest, since it sets
' the modal workspace and _plan that they use. Validate reports its result three ways: the return
' value, the view's status bar text and the workspace's CanClose flag. OnCloseView closes the view
' and disposes both the view and this presenter.
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.Infrastructure.Interface

Imports Microsoft.Practices.CompositeUI

Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom

Imports TALMEBEX.UIOutPutController.Interface.Services

Public Class CarePlanFamilyPrintPresenter
    Inherits Presenter(Of ICarePlanFamilyPrint)

    Private _uiOutputController As IUIOutputService

    ''' <summary>
    ''' Public so the view can read CurrentDate from it when loading; it stays null until
    ''' OnViewReady runs.
    ''' </summary>
    Public _plan As CarePlanParticipantPrint
    Private _myWorkSpace As WindowWorkspace

#Region " Constructor "

    Public Sub New()
        MyBase.new()
    End Sub

#End Region
#Region " Object Builder Properties "

    <ServiceDependency()> _
    Public WriteOnly Property UIOutputService() As IUIOutputService
        Set(ByVal value As IUIOutputService)
            _uiOutputController = value
        End Set
    End Property

#End Region

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()

        _myWorkSpace = CType(Me.WorkItem.Workspaces("ModalWindows"), WindowWorkspace)
        Dim service As IClinicServicesDataModuleService = WorkItem.Services.Get(Of IClinicServicesDataModuleService)()

        _plan = service.CurrentCarePlanParticipantPrint

    End Sub  'OnViewReady

    Public Function Validate() As Boolean
        Dim _valid As Boolean = True
        ' The status text is cleared first so that a passing check leaves no earlier error
        ' showing.
        View.StatusBarError = ""

        Dim businessService As IClinicServicesDataModuleService = Me.WorkItem.Services.Get(Of IClinicServicesDataModuleService)()
        Dim errorService As ErrorMessageController.Interface.Services.IErrorMessageService = Me.WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)
        Dim errorBO As ErrorMessageController.Interface.BusinessEntities.cErrorMessage


        ' A date equal to the default DateTime counts as not entered, and only one missing date is
        ' reported, with the start date checked before the end date.
        If View.StartDate = Nothing Then
            _valid = False
            errorBO = errorService.GetErrorMessage(9001)
            View.StatusBarError = errorBO.PublicErrorCd.ToString & " " & String.Format(errorBO.PublicErrorDc, "Start Date")
        ElseIf View.EndDate = Nothing Then
            _valid = False
            errorBO = errorService.GetErrorMessage(9001)
            View.StatusBarError = errorBO.PublicErrorCd.ToString & " " & String.Format(errorBO.PublicErrorDc, "End Date")
        End If

        If _valid Then
            'check if start date is less than end date
            If View.StartDate.Date > View.EndDate.Date Then
                _valid = False
                errorBO = errorService.GetErrorMessage(9097)
                View.StatusBarError = errorBO.PublicErrorCd.ToString & " " & String.Format(errorBO.PublicErrorDc, "End Date", "Start Date")
            Else
                'Check if there are any records in the date range
                Dim recordCount As Integer = 0
                ' Counts family care plans whose recorded day falls in the range, with both ends
                ' included and time of day ignored; for a range of 1 March to 31 March, a plan
                ' recorded on 31 March at 14:00 counts, but one from 1 April does not.
                If businessService.BenefitFamily.cFamilyCarePlanList.Count > 0 Then
                    For Each cp As cFamilyCarePlan In businessService.BenefitFamily.cFamilyCarePlanList
                        If View.StartDate <> Nothing And View.EndDate <> Nothing Then
                            If cp.RecordedDt.Date >= View.StartDate.Date And cp.RecordedDt.Date <= View.EndDate.Date Then
                                recordCount = recordCount + 1
                            End If
                        End If
                    Next
                End If

                ' An empty plan list and a range with no matching plan both lead here.
                If recordCount = 0 Then
                    _valid = False
                    errorBO = errorService.GetErrorMessage(9032)
                    View.StatusBarError = errorBO.PublicErrorCd.ToString & " " & String.Format(errorBO.PublicErrorDc)
                End If
            End If
        End If


        ' The workspace may close only when the check passed.
        _myWorkSpace.CanClose = _valid

        Return _valid
    End Function

    Public Sub PrintRequest()
        Try
            Dim parameters As New Dictionary(Of Object, Object)
            parameters.Add("@partID", _plan.ParticipantID.ToString)
            ' Dates are sent as month/day/year strings with no time part, under the report's
            ' parameter names.
            parameters.Add("@startDate", View.StartDate.Date.ToString("MM/dd/yyyy"))
            parameters.Add("@endDate", View.EndDate.Date.ToString("MM/dd/yyyy"))
            parameters.Add("@leftHeader", _plan.LeftHeader.ToString)
            parameters.Add("@rightHeader", _plan.RightHeader.ToString)

            _uiOutputController.PrintUIOutput(30, parameters)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            If ex.InnerException IsNot Nothing Then
                MessageBox.Show(" InnerException - " + ex.InnerException.ToString)
            End If
        End Try
    End Sub

    Public Sub OnCloseView()
        MyBase.CloseView()
        If TypeOf View Is IDisposable Then
            CType(View, IDisposable).Dispose()
        End If
        ' The presenter disposes itself last, so it must not be used after this call.
        Dispose()
    End Sub

End Class
