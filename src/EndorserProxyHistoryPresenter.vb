' Supplies the endorser proxy history view with data from the injected clinic services data module
' and tears the view down on close. Each property goes back to the service on every access, so it
' returns whatever the module currently holds rather than a cached copy. OnCloseView closes the
' view, disposes it if it implements IDisposable, and then disposes the presenter itself.
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.Infrastructure.Interface
Imports Microsoft.Practices.CompositeUI

Public Class EndorserProxyHistoryPresenter
    Inherits Presenter(Of IEndorserProxyHistory)

#Region "Declarations"
    Private _datamodule As IClinicServicesDataModuleService
#End Region
#Region "Presenter Instance Events"

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()

    End Sub
#End Region
#Region "Contructor"

    Public Sub New( _
                <ServiceDependency()> ByVal dataModule As IClinicServicesDataModuleService)
        _datamodule = dataModule
    End Sub

#End Region

#Region "Defined Properties"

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

    Public ReadOnly Property EndorserLabel() As String
        Get
            Return _datamodule.HeadOfHouseholdLabel
        End Get
    End Property

#End Region
#Region " Close"

    Public Sub OnCloseView()
        MyBase.CloseView()
        If TypeOf (MyBase.View) Is IDisposable Then
            DirectCast(MyBase.View, IDisposable).Dispose()
        End If
        ' The presenter disposes itself last, so nothing should call it after OnCloseView returns.
        Me.Dispose()
    End Sub

#End Region

End Class
