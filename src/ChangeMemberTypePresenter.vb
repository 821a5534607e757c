' Backs a dialog that changes the current family member's type between endorser, additional
' endorser, proxy and their inactive forms. The data module service supplies the benefit family
' and the current member, and the system parameter service supplies a label and limits for the
' view. OnViewReady must run before OnCloseView, because it records the type code that OnCloseView
' compares against. OnCloseView sets the member's role flags and rewrites its dated approval
' history when the type changed. It then closes and disposes both the view and the presenter.
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Public Class ChangeMemberTypePresenter
    Inherits Presenter(Of IChangeMemberType)

#Region "Members"

    Private _datamodule As IClinicServicesDataModuleService
    Private _systemParmService As SystemParameterController.Interface.Services.ISystemParameterService
    ''' <summary>
    ''' Holds the type code captured in OnViewReady; OnCloseView detects a change against this
    ''' value, not against the member's original type code.
    ''' </summary>
    Private _oldType As String = String.Empty
#End Region


#Region "Private"

    Private _myWorkSpace As TALMEBEX.Infrastructure.Library.UI.WindowWorkspace

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()
        _myWorkSpace = Me.WorkItem.Workspaces("ModalWindows")
        _oldType = FamilyMember.CurrentTypeCode
    End Sub

#End Region


#Region "Constructor"

    ''' <summary>
    ''' The Composite UI framework injects the data module service through the ServiceDependency
    ''' attribute when it builds the presenter.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal dataModule As IClinicServicesDataModuleService)
        _datamodule = dataModule
    End Sub

#End Region

#Region "Service Dependencies"

    <ServiceDependency()> _
    Public WriteOnly Property SystemParmService() As SystemParameterController.Interface.Services.ISystemParameterService
        Set(ByVal value As SystemParameterController.Interface.Services.ISystemParameterService)
            _systemParmService = value
        End Set
    End Property

#End Region

#Region "Properties"

    Public ReadOnly Property EndorserLabel() As String
        Get
            Return _systemParmService.GetSystemParameter("ClinicServices.HeadofHouseholdLabelToUse").CharacterValue
        End Get
    End Property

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

    Public ReadOnly Property MaxProxyNumber() As Integer
        Get
            Dim MaxProxy As Integer = 0
            Dim sysParm As SystemParameterController.Interface.BusinessEntities.cSystemParameter = _
                    _systemParmService.GetSystemParameter("ClinicServices.MaxProxyNumber")
            ' Returns 0 when the parameter has no integer value, so callers see a limit of zero
            ' rather than an error.
            If sysParm.IntegerValue.HasValue Then
                MaxProxy = sysParm.IntegerValue.Value
            End If
            Return MaxProxy
        End Get
    End Property

    Public ReadOnly Property MaxParentGuardian2Number() As Integer
        Get
            Dim MaxParent As Integer = 0
            Dim sysParm As SystemParameterController.Interface.BusinessEntities.cSystemParameter = _
                                        _systemParmService.GetSystemParameter("ClinicServices.MaxParentGuardian2Number")
            ' Same fallback as MaxProxyNumber: a parameter without an integer value gives 0.
            If sysParm.IntegerValue.HasValue Then
                MaxParent = sysParm.IntegerValue.Value
            End If
            Return MaxParent
        End Get
    End Property


#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Stops at the first endorser; if none is found the loop ends and the function returns the
    ''' default False.
    ''' </summary>
    Public Function EndorserExists() As Boolean
        For Each m As cFamilyMember In Data.cFamilyMemberList
            If (m.IsEndorser) Then
                Return True
            End If
        Next
    End Function

    Public Sub OnCloseView(ByVal Endorser As Boolean, ByVal AdditionalEndorser As Boolean, ByVal Proxy As Boolean, _
                           ByVal InactiveEndorser As Boolean, ByVal InactiveProxy As Boolean, ByVal RemoveOnly As Boolean)
        Dim TypeCode As String = String.Empty

        ' Select Case True runs only the first branch whose flag is True, in the order listed; if
        ' every flag is False, TypeCode stays empty and the member's flags are left as they were.
        Select Case True
            Case Endorser
                TypeCode = "ENDR"
                'setting the Endorser info to the Endorser Income Familly
                FamilyMember.ParentGuardianIn = True
                FamilyMember.ParentGuardian2In = False
                FamilyMember.ProxyIn = False
                FamilyMember.HideReasonCd = Nothing
                If Data.CurrentEndorserIncomeFamily IsNot Nothing Then
                    ' The income family description is capped at 40 characters, so a 45-character
                    ' name keeps only its first 40.
                    If FamilyMember.FullNameFirstNameFirst.Length > 40 Then
                        Data.CurrentEndorserIncomeFamily.Description = FamilyMember.FullNameFirstNameFirst.Substring(0, 40)
                    Else
                        Data.CurrentEndorserIncomeFamily.Description = FamilyMember.FullNameFirstNameFirst
                    End If
                End If

            Case AdditionalEndorser
                TypeCode = "ADEN"
                FamilyMember.ParentGuardianIn = False
                FamilyMember.ParentGuardian2In = True
                FamilyMember.ProxyIn = False
            Case Proxy
                TypeCode = "PROX"
                FamilyMember.ParentGuardianIn = False
                FamilyMember.ParentGuardian2In = False
                FamilyMember.ProxyIn = True

            Case InactiveEndorser
                TypeCode = "INEN"
                FamilyMember.ParentGuardianIn = False
                FamilyMember.ParentGuardian2In = True
                FamilyMember.ProxyIn = False


            Case InactiveProxy
                TypeCode = "INPX"
                FamilyMember.ParentGuardianIn = False
                FamilyMember.ParentGuardian2In = False
                FamilyMember.ProxyIn = True

        End Select

        ' Only a type different from the one held when the view opened touches the approval
        ' history.
        If Not TypeCode = _oldType Then
            Dim ProxyEndorserApproval As ClientList(Of cProxyEndorserApproval) = FamilyMember.cProxyEndorserApprovalList
            ' Sorting by BeginDt makes the last element the latest entry, which the removal and
            ' the end-date loop below rely on.
            ProxyEndorserApproval.SortList("BeginDt", System.ComponentModel.ListSortDirection.Ascending)
            If ProxyEndorserApproval.Count > 0 Then
                ' A new, unsaved last entry comes from an earlier change; it is dropped and the
                ' entry before it is reopened by clearing its EndDt, so the history returns to its
                ' state before that change.
                If ProxyEndorserApproval(ProxyEndorserApproval.Count - 1).isNew Then
                    ProxyEndorserApproval.Remove(ProxyEndorserApproval(ProxyEndorserApproval.Count - 1))
                    If ProxyEndorserApproval.Count > 0 Then
                        ProxyEndorserApproval(ProxyEndorserApproval.Count - 1).EndDt = Nothing
                    End If
                End If
            End If

            ' Going back to the original type code keeps the history as just restored and clears
            ' the manual-change marker; any other code closes open entries and appends a new one.
            If Not TypeCode = FamilyMember.OriginalTypeCode Then
                For i As Integer = 0 To ProxyEndorserApproval.Count - 1
                    If Not ProxyEndorserApproval(i).EndDt.HasValue Then
                        If i <> ProxyEndorserApproval.Count - 1 Then
                            ' An open entry other than the last ends the day before the next entry
                            ' begins, unless that falls before its own start: next BeginDt day 10
                            ' and own BeginDt day 5 gives day 9, but both on day 10 gives day 10.
                            ProxyEndorserApproval(i).EndDt = If((ProxyEndorserApproval(i + 1).BeginDt.AddDays(-1) < ProxyEndorserApproval(i).BeginDt), ProxyEndorserApproval(i + 1).BeginDt, ProxyEndorserApproval(i + 1).BeginDt.AddDays(-1))
                        Else
                            ' The last open entry ends yesterday, or now if it began after
                            ' yesterday, so its end is never earlier than its start.
                            ProxyEndorserApproval(i).EndDt = If((DateTimeOffset.Now.AddDays(-1) < ProxyEndorserApproval(i).BeginDt), DateTimeOffset.Now, DateTimeOffset.Now.AddDays(-1))
                        End If
                    End If
                Next
                FamilyMember.LastManualTypeCodeChange = TypeCode
                ' The new entry is added after the loop so it stays open; it is the isNew entry
                ' that a later type change would remove.
                FamilyMember.cProxyEndorserApprovalList.Add(New cProxyEndorserApproval(True, FamilyMember.ID, TypeCode))
            Else
                FamilyMember.LastManualTypeCodeChange = String.Empty
            End If
        End If

        CloseView()

        ' The view is disposed only if it implements IDisposable, and then the presenter disposes
        ' itself, so neither should be used after this call.
        If TypeOf Me.View Is IDisposable Then
            DirectCast(Me.View, IDisposable).Dispose()
        End If
        Me.Dispose()
    End Sub

#End Region

End Class
