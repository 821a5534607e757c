' Popup form that collects a start and end date for printing a participant's care plans, and hands
' validation, printing and closing to its presenter. The presenter is injected before load, and
' OnLoad has it fetch the current print data before seeding both pickers from it. Two flags record
' whether each picker last reported an invalid or incomplete entry. OK prints only when both flags
' are clear and the presenter's Validate passes, and the pickers' valid-entry and leave events
' re-run Validate so the status bar error stays current.
Imports TALMEBEX.Infrastructure.Interface
Imports ClinicServicesModule = TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports ClinicDataModule = TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports System.Drawing.Printing
Imports UIOutputModule = TALMEBEX.UIOutPutController.Interface
Imports TALMEBEX.Infrastructure.Library.UI
Imports ECModuleProxy = TALMEBEX.Infrastructure.Interface
Imports Microsoft.Practices.ObjectBuilder

<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Public Class CarePlanPrint
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements ICarePlanPrint
    Private _presenter As CarePlanPrintPresenter = Nothing
    Private _enddt As DateTime
    ''' <summary>
    ''' Starts True so an untouched picker does not block OK; invalid or incomplete entry events set
    ''' it False, and the valid entry event sets it back to True.
    ''' </summary>
    Private _startDatePickerOK As Boolean = True
    Private _endDatePickerOK As Boolean = True

    ''' <summary>
    ''' Reads and writes the picker directly with no cached copy, so each Validate call sees
    ''' whatever the picker holds at that moment.
    ''' </summary>
    Public Property EndDate() As DateTime Implements ICarePlanPrint.EndDate
        Get
            Return WicDateTimePickerEndDate.Value
        End Get
        Set(ByVal value As DateTime)
            WicDateTimePickerEndDate.Value = value
        End Set
    End Property

    Public Property StartDate() As DateTime Implements ICarePlanPrint.StartDate
        Get
            Return WicDateTimePickerStartDate.Value
        End Get
        Set(ByVal value As DateTime)
            WicDateTimePickerStartDate.Value = value
        End Set
    End Property

    Public WriteOnly Property StatusBarError() As String Implements ICarePlanPrint.StatusBarError
        Set(ByVal value As String)
            Me.lblBaseStatus.Text = value
        End Set
    End Property
    ''' <summary>
    ''' The presenter must already be injected here. OnViewReady runs first because it fills _plan,
    ''' which the date seeding below reads; without it _plan is still Nothing at that point.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Me._presenter.OnViewReady()
        MyBase.OnLoad(e)

        Me.extPopup.SetRequired(Me.lblStartDate, True)
        Me.extPopup.SetRequired(Me.lblEndDate, True)


        WicDateTimePickerStartDate.Value = _presenter._plan.CurrentDate
        WicDateTimePickerEndDate.Value = _presenter._plan.CurrentDate

        WicDateTimePickerStartDate.Focus()

    End Sub

    ''' <summary>
    ''' CreateNew makes ObjectBuilder build a fresh presenter for this view, and the setter links
    ''' the presenter back to this view so its View calls reach these properties.
    ''' </summary>
    <CreateNew()> Public WriteOnly Property Presenter() As CarePlanPrintPresenter
        Set(ByVal value As CarePlanPrintPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Public Sub New()
        Try

            InitializeComponent()
            ' Turning off TopLevel lets this form be placed inside another container instead of
            ' standing as its own window.
            TopLevel = False


        Catch ex As Exception
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' Both picker flags are checked before Validate, because a picker holding a bad entry may
    ''' still report an older valid value. If PrintRequest throws, the exception propagates and the
    ''' view is not closed.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If _startDatePickerOK And _endDatePickerOK Then
            If _presenter.Validate() Then
                _presenter.PrintRequest()
                _presenter.OnCloseView()
            End If
        End If

    End Sub


#Region "Button Handlers"

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _presenter.OnCloseView()
    End Sub
#End Region
    Public Sub SetInitialDates() Implements ICarePlanPrint.SetInitialDates


    End Sub

    ''' <summary>
    ''' Invalid and incomplete entries both clear the flag, so OK does nothing until a valid date is
    ''' entered again.
    ''' </summary>
    Private Sub WicDateTimePickerEndDate_InvalidDateEntered(ByVal sender As Object, ByVal e As EventArgs) Handles WicDateTimePickerEndDate.InvalidDateEntered, WicDateTimePickerEndDate.IncompleteDateEntered
        _endDatePickerOK = False

    End Sub

    Private Sub WicDateTimePickerStartDate_InvalidDateEntered(ByVal sender As Object, ByVal e As EventArgs) Handles WicDateTimePickerStartDate.IncompleteDateEntered, WicDateTimePickerStartDate.InvalidDateEntered
        _startDatePickerOK = False

    End Sub

    ''' <summary>
    ''' Re-validating on each valid entry refreshes the status bar message and the workspace's
    ''' CanClose right away.
    ''' </summary>
    Private Sub WicDateTimePickerEndDate_ValidDateEntered(ByVal sender As Object, ByVal e As EventArgs) Handles WicDateTimePickerEndDate.ValidDateEntered
        _endDatePickerOK = True
        _presenter.Validate()
    End Sub

    Private Sub WicDateTimePickerStartDate_ValidDateEntered(ByVal sender As Object, ByVal e As EventArgs) Handles WicDateTimePickerStartDate.ValidDateEntered
        _startDatePickerOK = True
        _presenter.Validate()

    End Sub

    Private Sub WicDateTimePickerEndDate_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles WicDateTimePickerEndDate.Leave
        ' Validation runs when both flags are clear, and also when either date is at
        ' DateTime.MinValue, so the missing-date message is still shown while a picker is flagged
        ' bad.
        If (_startDatePickerOK And _endDatePickerOK) OrElse Me.StartDate = DateTime.MinValue OrElse Me.EndDate = DateTime.MinValue Then
            _presenter.Validate()
        End If

    End Sub

    Private Sub WicDateTimePickerStartDate_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles WicDateTimePickerStartDate.Leave
        If (_startDatePickerOK And _endDatePickerOK) OrElse Me.StartDate = DateTime.MinValue OrElse Me.EndDate = DateTime.MinValue Then
            _presenter.Validate()
        End If
    End Sub
End Class
