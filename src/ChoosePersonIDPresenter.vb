' Backs the person ID popup. It fetches the member roster IDs for the current family clinic,
' removes a chosen member from that roster and saves it, and records a chosen ID on the current
' family member. The constructor registers the two member translators that FFIDsData and
' RemoveFFID rely on. FFIDsData caches the translated roster in _rosterEntity, which RemoveFFID
' then edits and sends back, so FFIDsData must be read first.
#Region " Imports... "
Imports TALMEBEX.ClinicServicesDataModule.Interface
Imports Microsoft.Practices.CompositeUI

#End Region

Public Class ChoosePersonIDPresenter
    Inherits TALMEBEX.Infrastructure.Interface.Presenter(Of IChoosePersonID)

#Region " Private Variables "

    Private _clinicService As ClinicProxyService.IClinicProxyService
    Private _datamodule As ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService
    Private _translator As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService
    ''' <summary>
    ''' Nothing until FFIDsData is read; RemoveFFID works on this same instance.
    ''' </summary>
    Private _rosterEntity As ClinicServicesDataModule.Interface.BusinessEntities.Custom.cMemberRosterDatasetEntity

#End Region

#Region " Constructors "

    Public Sub New( _
        <ServiceDependency()> ByVal dataModule As ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService, _
        <ServiceDependency()> ByVal clinicService As ClinicProxyService.IClinicProxyService, _
        ByVal translator As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService)

        _datamodule = dataModule
        _clinicService = clinicService
        _translator = translator

        ' Register Translators
        _translator.RegisterEntityTranslator(New TALMEBEX.ClinicServicesDataModule.EntityTranslators.MemberRosterDatasetTranslator())
        _translator.RegisterEntityTranslator(New TALMEBEX.ClinicServicesDataModule.EntityTranslators.ClinicRosterMemberTranslator())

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

    Public ReadOnly Property FFIDsData() As ClinicServicesDataModule.Interface.BusinessEntities.Custom.cMemberRosterDatasetEntity
        Get
            ' Every read fetches the roster again and replaces the cache, dropping any members
            ' queued for deletion by earlier removals.
            Me._rosterEntity = Me._translator.Translate(Of ClinicServicesDataModule.Interface.BusinessEntities.Custom.cMemberRosterDatasetEntity)( _
                                    Me._clinicService.GetRosterMemberIds(Me._datamodule.CurrentFamilyClinicID))
            Return Me._rosterEntity
        End Get
    End Property

    Public Function RemoveFFID(ByVal member As ClinicServicesDataModule.Interface.BusinessEntities.Custom.cClinicRosterMember) As Boolean
        Dim result As Boolean

        ' The Contains check keeps a member from being queued for deletion twice if removal is
        ' tried again, for instance after a failed save.
        If Not Me._rosterEntity.cClinicRosterMemberDeletedList.Contains(member) Then
            Me._rosterEntity.cClinicRosterMemberDeletedList.Add(member)
        End If
        Me._rosterEntity.cClinicRosterMemberList.Remove(member)

        ' The translated roster, with its active and deleted lists, goes back in one call; any
        ' reply other than Nothing counts as success.
        result = (Me._clinicService.SaveRosterMemberIds(Me._datamodule.CurrentFamilyClinicID, Me._translator.Translate(Of TALMEBEX.Services.ClinicServices.BusinessObjects.MemberRosterDatasetEntity)(Me._rosterEntity)) IsNot Nothing)

        Return result
    End Function

    Public WriteOnly Property FFID() As Integer
        Set(ByVal value As Integer)
            ' Getting the Family Diary Member to update
            For Each member As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In Me._datamodule.BenefitFamily.cFamilyMemberList
                ' Matches by ID rather than by reference and stops at the first match; with no
                ' match no member is changed, and nothing is saved to the service here.
                If member.ID = Me._datamodule.CurrentFamilyMember.ID Then
                    member.FFMemberID = value
                    Exit For
                End If
            Next
        End Set
    End Property

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' The view is closed before it is disposed of, and the presenter disposes of itself last.
    ''' </summary>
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

    ''' <summary>
    ''' Closes through the same path as OnCloseView.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))

        ' Close the view
        Me.OnCloseView()

    End Sub

#End Region

End Class
