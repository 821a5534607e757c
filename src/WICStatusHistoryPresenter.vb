' Presenter for the status-history popup. It receives the clinic data module by constructor
' injection and exposes that module's benefit family and current family member to the view. Both
' properties read the module on every access and cache nothing. OnCloseView tears down in a fixed
' order: it closes the view, disposes the view when it is disposable, and then disposes the
' presenter.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports Microsoft.Practices.CompositeUI
Imports System.Text

Public Class WICStatusHistoryPresenter
    Inherits Presenter(Of IWICStatusHistory)
    'service variables used for locating all interface level controllers, utility services, general services, etc.
    'datamodule
    Private _strErrorMsg As New StringBuilder
    Private _errorService As IErrorMessageService
    Private _datamodule As IClinicServicesDataModuleService

    Public Sub New(<ServiceDependency()> ByVal dataModule As IClinicServicesDataModuleService)
        MyBase.New()
        _datamodule = dataModule
    End Sub

    Public Overrides Sub OnViewReady()

        MyBase.OnViewReady()

    End Sub

    Public ReadOnly Property Data() As cBenefitFamily
        Get
            Return _datamodule.BenefitFamily
        End Get
    End Property

    ''' <summary>
    ''' Because this is read live, the view binds whichever member the data module holds at bind
    ''' time.
    ''' </summary>
    Public ReadOnly Property FamilyMember() As cFamilyMember
        Get
            Return _datamodule.CurrentFamilyMember
        End Get
    End Property

    Public Sub OnCloseView()
        MyBase.CloseView()
        If TypeOf (Me.View) Is IDisposable Then
            DirectCast(Me.View, IDisposable).Dispose()
        End If
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Ignores the Boolean payload and runs the full close sequence.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        Me.OnCloseView()
    End Sub
End Class
