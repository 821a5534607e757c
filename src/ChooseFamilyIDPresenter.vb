' Backs a popup that lists the family IDs on the current clinic's roster and removes one of them.
' The constructor registers two entity translators. FFIDsData fetches the roster through the
' clinic proxy service, translates it into a client entity and keeps that entity in _rosterEntity.
' RemoveFFID edits that same cached entity and sends it back translated, so FFIDsData must be read
' before RemoveFFID is called. OnCloseView closes the view and then disposes of it and of the
' presenter.
#Region " Imports... "
Imports TALMEBEX.ClinicServicesDataModule.Interface
Imports Microsoft.Practices.CompositeUI

#End Region

Public Class ChooseFamilyIDPresenter
    Inherits TALMEBEX.Infrastructure.Interface.Presenter(Of IChooseFamilyID)

#Region " Private Variables "

    Private _clinicService As ClinicProxyService.IClinicProxyService
    Private _datamodule As ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService
    Private _translator As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService
    ''' <summary>
    ''' Set only by FFIDsData and edited in place by RemoveFFID; it stays Nothing until FFIDsData is
    ''' first read.
    ''' </summary>
    Private _rosterEntity As ClinicServicesDataModule.Interface.BusinessEntities.Custom.cFamilyRosterDatasetEntity

#End Region

#Region " Constructors "

    Public Sub New( _
        <ServiceDependency()> ByVal dataModule As ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService, _
        <ServiceDependency()> ByVal clinicService As ClinicProxyService.IClinicProxyService, _
        <ServiceDependency()> ByVal workItem As Microsoft.Practices.CompositeUI.WorkItem, _
        ByVal translator As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService)

        _datamodule = dataModule
        _clinicService = clinicService
        _translator = translator

        ' Register Translators
        Dim _loginService As LoginController.Interface.Services.ILoginService
        ' The True argument makes the work item's services collection insist that the login
        ' service exists, since its session ID is needed on the next line.
        _loginService = workItem.Services.Get(Of LoginController.Interface.Services.ILoginService)(True)
        ' The session ID is read once, when the presenter is built, and passed to the translator.
        _translator.RegisterEntityTranslator(New TALMEBEX.ClinicServicesDataModule.EntityTranslators.FamilyRosterDatasetTranslator(_loginService.GetSessionID))
        _translator.RegisterEntityTranslator(New TALMEBEX.ClinicServicesDataModule.EntityTranslators.ClinicRosterFamilyTranslator())
    End Sub

#End Region

#Region " Public Overrides Methods "

#End Region

#Region " Public Methods "

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
    End Sub

#End Region

#Region " Public Properties "

    Public ReadOnly Property FFIDsData() As ClinicServicesDataModule.Interface.BusinessEntities.Custom.cFamilyRosterDatasetEntity
        Get
            ' Each read calls the service again and replaces the cached entity, so entries queued
            ' in the deleted list by earlier RemoveFFID calls are dropped from the cache.
            Me._rosterEntity = Me._translator.Translate(Of ClinicServicesDataModule.Interface.BusinessEntities.Custom.cFamilyRosterDatasetEntity)( _
                                    Me._clinicService.GetRosterFamilyIds(Me._datamodule.CurrentFamilyClinicID))
            Return Me._rosterEntity
        End Get
    End Property

    Public Function RemoveFFID(ByVal family As ClinicServicesDataModule.Interface.BusinessEntities.Custom.cClinicRosterFamily) As Boolean
        Dim result As Boolean

        ' The item is recorded as deleted once, before it leaves the active list, and the whole
        ' roster is sent in one call.
        If Not Me._rosterEntity.cClinicRosterFamilyDeletedList.Contains(family) Then
            Me._rosterEntity.cClinicRosterFamilyDeletedList.Add(family)
        End If
        Me._rosterEntity.cClinicRosterFamilyList.Remove(family)
        ' Success is judged only by the save call returning something other than Nothing; the
        ' returned object is not otherwise examined.
        result = (Me._clinicService.SaveRosterFamilyIds(Me._datamodule.CurrentFamilyClinicID, Me._translator.Translate(Of TALMEBEX.Services.ClinicServices.BusinessObjects.FamilyRosterDatasetEntity)(Me._rosterEntity)) IsNot Nothing)

        Return result
    End Function

    Public WriteOnly Property FFID() As Integer
        Set(ByVal value As Integer)
            ' Only changes the family held by the data module; nothing is sent to the clinic
            ' service here.
            Me._datamodule.BenefitFamily.FFFamilyID = value
        End Set
    End Property

#End Region

#Region " Private Methods "

    Public Sub OnCloseView()
        ' Close the view
        Me.CloseView()

        ' Dispose of the view here
        If TypeOf Me.View Is IDisposable Then
            CType(Me.View, IDisposable).Dispose()
        End If

        ' Dispose of the presenter
        Me.Dispose()
    End Sub

    Private Sub CloseMyView(ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))

        ' Close the view
        Me.OnCloseView()

    End Sub

#End Region

End Class
