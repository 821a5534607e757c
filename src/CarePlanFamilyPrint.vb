' Shows a pop-up where the user picks a start and end date, then has its presenter check the range
' and print a family care plan report. The presenter is injected through the Presenter property,
' which also links it back to this view. On load, the presenter's OnViewReady fills its plan, and
' both date pickers are then set from that plan's current date. Each picker's invalid, incomplete
' and valid events toggle a flag for that picker. OK only goes on to validation, printing and
' closing while both flags are true, and validation also reruns when a valid date arrives or a
' picker loses focus.
Imports TALMEBEX.Infrastructure.Control

Imports Microsoft.Practices.ObjectBuilder
Imports Microsoft.Practices.CompositeUI.SmartParts

Imports TALMEBEX.Infrastructure.Interface

Imports System.Drawing.Printing

<SmartPart()> _
Public Class CarePlanFamilyPrint
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements ICarePlanFamilyPrint

    ' The presenter associated with this view.
    Private _presenter As CarePlanFamilyPrintPresenter = Nothing
    Private _endDt As DateTime
#Region " Constructor "

    Public Sub New()

        ' Required for the Windows Form Designer
        InitializeComponent()
        ' Clearing TopLevel lets the form be placed inside another container instead of showing as
        ' its own window.
        Me.TopLevel = False
    End Sub

#End Region
#Region " Defined Types "

#End Region
#Region " Properties "

    Public Property EndDate() As DateTime Implements ICarePlanFamilyPrint.EndDate
        Get
            Return WicDateTimePickerEndDate.Value
        End Get
        Set(ByVal value As DateTime)
            Me.WicDateTimePickerEndDate.Value = value
        End Set
    End Property

    Public Property StartDate() As DateTime Implements ICarePlanFamilyPrint.StartDate
        Get
            Return Me.WicDateTimePickerStartDate.Value
        End Get
        Set(ByVal value As DateTime)
            Me.WicDateTimePickerStartDate.Value = value
        End Set
    End Property

    Public WriteOnly Property StatusBarError() As String Implements ICarePlanFamilyPrint.StatusBarError
        Set(ByVal value As String)
            Me.lblBaseStatus.Text = value
        End Set
    End Property

#End Region

#Region " Event Handlers "
   
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' OnViewReady must run before the lines below because it loads _plan, which they read; the
        ' presenter has to be injected before the form loads or this call hits a null reference.
        _presenter.OnViewReady()

        MyBase.OnLoad(e)

        ' Both pickers start on the plan's current date, so a dialog the user has not touched
        ' covers a one-day range.
        WicDateTimePickerStartDate.Value = _presenter._plan.CurrentDate
        WicDateTimePickerEndDate.Value = _presenter._plan.CurrentDate

        WicDateTimePickerStartDate.Focus()

    End Sub

#End Region
#Region " Object Builder Properties "

    <CreateNew()> _
    Public WriteOnly Property Presenter() As CarePlanFamilyPrintPresenter
        Set(ByVal value As CarePlanFamilyPrintPresenter)
            ' The setter links both directions: the view keeps the presenter, and the presenter
            ' gets this view as its View.
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Each flag becomes false after an invalid or incomplete entry and stays false until its
    ''' picker reports a valid date again; both start true for the preset dates.
    ''' </summary>
    Private _startDatePickerOK As Boolean = True, _endDatePickerOK As Boolean = True

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If _startDatePickerOK And _endDatePickerOK Then
            ' Validate also sets the status bar text and the workspace's CanClose, so a failed
            ' check leaves the dialog open with the error shown.
            If _presenter.Validate Then
                _presenter.PrintRequest()
                _presenter.OnCloseView()
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _presenter.OnCloseView()
    End Sub

    Sub SetInitialDates() Implements ICarePlanFamilyPrint.SetInitialDates

    End Sub

    Private Sub WicDateTimePickerEndDate_InvalidDateEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles WicDateTimePickerEndDate.InvalidDateEntered, WicDateTimePickerEndDate.IncompleteDateEntered
        'check for invalid date access
        _endDatePickerOK = False
    End Sub

    Private Sub WicDateTimePickerStartDate_InvalidDateEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles WicDateTimePickerStartDate.IncompleteDateEntered, WicDateTimePickerStartDate.InvalidDateEntered
        'check for invalid date access
        _startDatePickerOK = False
    End Sub

    Private Sub WicDateTimePickerEndDate_ValidDateEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles WicDateTimePickerEndDate.ValidDateEntered
        _endDatePickerOK = True
        _presenter.Validate()
    End Sub

    Private Sub WicDateTimePickerStartDate_ValidDateEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles WicDateTimePickerStartDate.ValidDateEntered
        _startDatePickerOK = True
        _presenter.Validate()
    End Sub



    Private Sub WicDateTimePickerEndDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles WicDateTimePickerEndDate.Leave
        ' Validation runs when both pickers hold acceptable dates, or when either date equals the
        ' default DateTime, which Validate reports as a missing date.
        If (_startDatePickerOK And _endDatePickerOK) OrElse StartDate = Nothing OrElse EndDate = Nothing Then
            _presenter.Validate()
        End If
    End Sub

    Private Sub WicDateTimePickerStartDate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WicDateTimePickerStartDate.Leave
        If (_startDatePickerOK And _endDatePickerOK) OrElse StartDate = Nothing OrElse EndDate = Nothing Then
            _presenter.Validate()
        End If
    End Sub

End Class
