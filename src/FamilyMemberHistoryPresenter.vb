' A presenter that supplies the family member history view with its data, its settings and its
' error text. Family data comes from the clinic services data module passed to the constructor.
' Configuration values come from a system parameter service injected through a property. Each read
' of FoodBenefitDeliveryMethod or HeadOfHouseholdLabel queries that service again, and the value
' is Nothing when the parameter does not exist. GetErrorMessage formats a fixed error message and
' sends it to the view's status bar. OnCloseView closes the view first, then disposes the view,
' then disposes the presenter.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.Services
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.ObjectBuilder
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports System.Text

Public Class FamilyMemberHistoryPresenter
    Inherits Presenter(Of IFamilyMemberHistory)


    Private _strErrorMsg As New System.Text.StringBuilder
    Private _errorService As IErrorMessageService
    Private _datamodule As IClinicServicesDataModuleService
    Private _systemParmService As ISystemParameterService

#Region "Properties"

    ''' <summary>
    ''' This is filled by service injection. It must be set before either parameter property is
    ''' read, because both call it without a null check.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property SystemParmService() As ISystemParameterService
        Set(ByVal Value As ISystemParameterService)
            _systemParmService = Value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' The data module is supplied through constructor injection and backs both Data and
    ''' FamilyMember.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal dataModule As IClinicServicesDataModuleService)
        _datamodule = dataModule
    End Sub
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
    End Sub

    ''' <summary>
    ''' Returns the parameter's CharacterValue untrimmed, or Nothing when the parameter is absent.
    ''' The view trims the value before comparing it.
    ''' </summary>
    Public ReadOnly Property FoodBenefitDeliveryMethod As String
        Get
            Dim deliveryMethod As String = Nothing
            Dim systemParameter = _systemParmService.GetSystemParameter("System.FoodBenefitDeliveryMethod")
            If (Not systemParameter Is Nothing) Then
                deliveryMethod = systemParameter.CharacterValue
            End If
            Return deliveryMethod
        End Get
    End Property
    ''' <summary>
    ''' Follows the same lookup pattern as FoodBenefitDeliveryMethod. The view replaces the endorser
    ''' column header only when this value is not blank.
    ''' </summary>
    Public ReadOnly Property HeadOfHouseholdLabel As String
        Get
            Dim headOfHousehold As String = Nothing
            Dim systemParameter = _systemParmService.GetSystemParameter("ClinicServices.HeadofHouseholdLabelToUse")
            If (Not systemParameter Is Nothing) Then
                headOfHousehold = systemParameter.CharacterValue
            End If
            Return headOfHousehold
        End Get
    End Property
    Public ReadOnly Property Data() As cBenefitFamily
        Get
            Return _datamodule.BenefitFamily

        End Get
    End Property
    ''' <summary>
    ''' The view reads this member's cParticipantList to decide whether there is any history to
    ''' bind.
    ''' </summary>
    Public ReadOnly Property FamilyMember() As cFamilyMember
        Get
            Return _datamodule.CurrentFamilyMember
        End Get
    End Property
    Public Sub GetErrorMessage()
        Dim strErrorMsg As String = String.Empty
        ' The error service is resolved from the WorkItem on every call instead of being kept in a
        ' field.
        Dim errorService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)()
        Dim errorMsg As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage = errorService.GetErrorMessage(50551)
        ' The formatted text is written back into the message object. For example, a template "{1}
        ' not found for {0}" becomes "Participant Information not found for Family Member
        ' History".
        errorMsg.PublicErrorDc = String.Format(errorMsg.PublicErrorDc, "Family Member History", "Participant Information")
        strErrorMsg = errorMsg.PublicErrorDc
        ' The status bar shows the numeric code, a space, and then the formatted text.
        View.SetStatusBarError(errorMsg.PublicErrorCd.ToString + " " + strErrorMsg)
    End Sub
    ''' <summary>
    ''' The order matters: the base class closes the view first, then the view is disposed if it is
    ''' disposable, and the presenter is disposed last.
    ''' </summary>
    Public Sub OnCloseView()
        MyBase.CloseView()
        'Dispose of view
        If TypeOf View Is System.IDisposable Then
            CType(Me.View, System.IDisposable).Dispose()
        End If
        'Dispose of Presenter
        Dispose()
    End Sub

    ''' <summary>
    ''' The event's Boolean value is not read; any call simply runs the full close and dispose
    ''' sequence.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))
        OnCloseView()
    End Sub

End Class
