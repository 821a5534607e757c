' Presents the modal screen for adding or editing one member of a benefit family, working directly
' on the shared family data held by the clinic services data module. OnViewReady picks or creates
' the current member, reads the staff name and DOB permission, binds the view and runs Validate,
' which turns error-service messages into status bar text. Helper methods keep the family's income
' family, infant-born, proxy/endorser approval, appointment and certification records in step with
' member edits, and OnCloseView applies the final updates before closing and disposing both the
' view and the presenter. Date-of-birth changes go through DOBImpacts twice: a preview call with
' makechanges False that marks affected records and asks the user, then an applying call with True
' that writes to those records and clears the marks. Popups open when the presenter raises
' globally published events.
Imports TALMEBEX.SystemParameterController.Interface
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports System.Text
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports System.Windows.Forms
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports LoginController.Interface
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.SecurityController.Interface.Services
Imports TALMEBEX.UIOutPutController.Interface.Services
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.PopUpModule.Services

''' <summary>
''' One instance serves one opening of the member screen: OnCloseView disposes both the view and
''' this presenter, so none of its methods should be called after the screen closes.
''' </summary>
Public Class NewMemberPresenter
    Inherits Infrastructure.Interface.Presenter(Of INewMember)

    Dim _strErrorMsg As New StringBuilder
    Dim _errorService As IErrorMessageService
    Dim _datamodule As IClinicServicesDataModuleService
    Dim _codeService As ICodeService
    ''' <summary>
    ''' Set by CreateFamilyMember to the ID of the member it builds; it is not set when OnViewReady
    ''' reuses an existing current member.
    ''' </summary>
    Dim _memberID As Guid
    Dim _oldType As String = String.Empty
    ''' <summary>
    ''' Hide reason of the current member as it stood when the view opened, with Nothing stored as
    ''' an empty string; UpdateMemberType compares the member's present reason against it to tell
    ''' whether the user changed the reason during this session.
    ''' </summary>
    Public oldHideReasonCd As String = String.Empty

    ''' <summary>
    ''' Copied from the current member's IsInEditMode in OnViewReady when an existing member is
    ''' reused; it stays False when the view creates the member itself.
    ''' </summary>
    Public IsExistingMember As Boolean
    ''' <summary>
    ''' Injected by the CompositeUI container; the configuration properties below read through the
    ''' field this sets and would throw a null reference if used before injection.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property SystemParmService() As ISystemParameterService
        Set(ByVal value As ISystemParameterService)
            _systemParmService = value
        End Set
    End Property

    ''' <summary>
    ''' Injected service that GetPermissionforclinic uses to look up the family's clinic and then
    ''' that clinic's local agency.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property LAClinicService() As ILocalAgencyService
        Set(ByVal value As ILocalAgencyService)
            _localAgencyService = value
        End Set
    End Property

    Private _systemParmService As ISystemParameterService
    ''' <summary>
    ''' Filled by GatherLoginUserInfo while OnViewReady runs and stamped on each alias by
    ''' CreateAlias, so aliases depend on OnViewReady having run first.
    ''' </summary>
    Private _currentStaffName As String
    ''' <summary>
    ''' When True, DOBChangeEnabled returns False; OnViewReady loads it from the work item state.
    ''' </summary>
    Private _viewlevel As Boolean = False
    Private _myWorkSpace As WindowWorkspace
    Private _localAgencyService As ILocalAgencyService
    ''' <summary>
    ''' Result of the last GetPermissionforclinic call, which OnViewReady makes once; the
    ''' havePermission property exposes it.
    ''' </summary>
    Private _havePermission As Boolean = False
    ''' <summary>
    ''' Newline-separated messages from the latest Validate call; Validate clears it first, and
    ''' ValidateUpdatedDOB reads it right after calling Validate.
    ''' </summary>
    Private _validationErrors As String = String.Empty

    Private _systemParameters As ClientList(Of cSystemParameter)
    ''' <summary>
    ''' Set by SetCalendarCycle from the food issuance cycle parameter; True picks the calendar
    ''' branches in the end-date calculations, False the rolling ones.
    ''' </summary>
    Private _calendarCycle As Boolean

    Private _systemParamService As ISystemParameterService
    ''' <summary>
    ''' Records that a preview call of DOBImpacts (makechanges False) finds and the following
    ''' applying call (makechanges True) writes; the applying call and a No answer in the preview
    ''' both set them back to Nothing.
    ''' </summary>
    Private InitialCertMArkedForChange As cCertification
    Private LastCertMArkedForChange As cCertification
    Private PregRecMArkedForChange As cPregnancy
    Private anthroRecMArkedForChange As cAnthro
    ''' <summary>
    ''' Category letter the DOB change will move the participant to; while not empty,
    ''' CalculateEndDate and CalculateCatEligibleEndDate use it in place of the participant's
    ''' current type code, so dates reflect the new category.
    ''' </summary>
    Private ParticipantTypeMArkedForChange As String = String.Empty
    ''' <summary>
    ''' Raw and offset forms of the recalculated certification end date; DOBImpacts fills newCED in
    ''' the preview and writes it to the marked latest certification in the applying call.
    ''' </summary>
    Private _CED As DateTime
    Private newCED As DateTimeOffset?
    ''' <summary>
    ''' Weeks of gestation worked out during a preview and written to the marked birth
    ''' anthropometric record by the applying call; the reset blocks in DOBImpacts leave it as it
    ''' is.
    ''' </summary>
    Private _newWeekGestation As Decimal
    ''' <summary>
    ''' Breastfeeding records whose start date equaled the previous date of birth, captured during a
    ''' preview and reused by the applying call, so the two DOBImpacts calls must run in that order.
    ''' </summary>
    Private _breastfeedingRecs As New List(Of cBreastfeeding)

    ''' <summary>
    ''' Popups are opened by raising these globally published topics; the handlers belong to
    ''' subscribers of the topic strings, not to this class, and each Raise method below passes this
    ''' presenter as sender.
    ''' </summary>
    <EventPublication("Choose Person ID", PublicationScope.Global)> _
    Public Event LoadChoosePersonPopUp As EventHandler(Of EventArgs)
    <EventPublication("Enrollment", PublicationScope.Global)> _
    Public Event LoadEnrollmentPopUp As EventHandler(Of EventArgs)
    <EventPublication("ChangeMemberType", PublicationScope.Global)> _
    Public Event LoadChangeMemberTypePopUp As EventHandler(Of EventArgs)
    <EventPublication("Aliases", PublicationScope.Global)> _
    Public Event LoadAliasesPopUp As EventHandler(Of EventArgs)
    <EventPublication("FamilyMemberHistory", PublicationScope.Global)> _
    Public Event LoadMemberHistoryPopUp As EventHandler(Of EventArgs)
    <EventPublication("ProxyEndorserApprovalHistory", PublicationScope.Global)> _
    Public Event LoadProxyEndorserHistoryPopUp As EventHandler(Of EventArgs)

    Friend Property havePermission() As Boolean
        Get
            Return _havePermission
        End Get
        Set(ByVal value As Boolean)
            _havePermission = value
        End Set
    End Property
    ''' <summary>
    ''' Modal windows workspace fetched in OnViewReady; Nothing until then.
    ''' </summary>
    Friend ReadOnly Property MyWorkSpace() As WindowWorkspace
        Get
            Return _myWorkSpace
        End Get
    End Property

    ''' <summary>
    ''' Reads the ShowOldParticipantID parameter: only a character value that trims and upper-cases
    ''' to YES gives True, so " yes " counts while a missing parameter, an empty value or any other
    ''' text gives False.
    ''' </summary>
    Public ReadOnly Property OldMemberIDLabel() As Boolean
        Get
            Dim config As Boolean = False
            Dim par As cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.ShowOldParticipantID")
            If Not (par Is Nothing) AndAlso _
      Not (String.IsNullOrEmpty(par.CharacterValue)) Then
                If (par.CharacterValue.Trim().ToUpper = "YES") Then
                    config = True
                End If
            End If
            Return config
        End Get

    End Property

    ''' <summary>
    ''' Same YES test as OldMemberIDLabel, applied to the emergency preparedness parameter.
    ''' </summary>
    Public ReadOnly Property UseSystemPreparedness() As Boolean
        Get
            Dim config As Boolean = False
            Dim par As cSystemParameter = _systemParmService.GetSystemParameter("System.UseEmergencyPreparedness")
            If Not (par Is Nothing) AndAlso _
      Not (String.IsNullOrEmpty(par.CharacterValue)) Then
                If (par.CharacterValue.Trim().ToUpper = "YES") Then
                    config = True
                End If
            End If
            Return config
        End Get

    End Property
    ''' <summary>
    ''' Integer value of the parameter, or 0 when the parameter is missing or has no integer value;
    ''' the parameter is read again on every access.
    ''' </summary>
    Public ReadOnly Property MaxProxyNumber() As Integer
        Get
            Dim numberOfProxiesAllowed As Integer = 0
            Dim par As cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.MaxProxyNumber")
            If Not (par Is Nothing) Then
                If (par.IntegerValue.HasValue) Then
                    numberOfProxiesAllowed = par.IntegerValue.Value
                End If
            End If
            Return numberOfProxiesAllowed
        End Get
    End Property

    ''' <summary>
    ''' Same lookup as MaxProxyNumber for its own parameter, again falling back to 0.
    ''' </summary>
    Public ReadOnly Property MaxParentGuardian2Number() As Integer
        Get
            Dim numberOfPrentGuardian2sAllowed As Integer = 0
            Dim par As cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.MaxParentGuardian2Number")
            If Not (par Is Nothing) Then
                If (par.IntegerValue.HasValue) Then
                    numberOfPrentGuardian2sAllowed = par.IntegerValue.Value
                End If
            End If
            Return numberOfPrentGuardian2sAllowed
        End Get
    End Property

    ''' <summary>
    ''' Text that Validate puts in place of the word Endorser in message 9097; read from the system
    ''' parameter on each access.
    ''' </summary>
    Public ReadOnly Property EndorserLabel() As String
        Get
            Return _systemParmService.GetSystemParameter("ClinicServices.HeadofHouseholdLabelToUse").CharacterValue
        End Get
    End Property
    ''' <summary>
    ''' Family being edited, taken live from the data module; the member, income family and deleted
    ''' lists used below all hang off this object, so changes here go straight into the shared
    ''' family data.
    ''' </summary>
    Public ReadOnly Property Data() As cBenefitFamily
        Get
            Return _datamodule.BenefitFamily
        End Get
    End Property


    ''' <summary>
    ''' Appointments held by the data module; the removal methods scan them for rows of the
    ''' participant being removed.
    ''' </summary>
    Public ReadOnly Property Appointments() As ClientList(Of cAppointment)
        Get
            Return _datamodule.Appointments
        End Get
    End Property

    ''' <summary>
    ''' Fetched from the code service on each access rather than cached in the presenter.
    ''' </summary>
    Public ReadOnly Property HideReasonCodes() As ClientList(Of cCode)
        Get
            Return _codeService.GetCodeList(202, True).cCodeList
        End Get
    End Property

    ''' <summary>
    ''' The wizard result lives on the shared IBuildParticipantService rather than on this
    ''' presenter, so it remains readable after OnCloseView disposes the presenter.
    ''' </summary>
    Public Sub SetParticipantWizardFlowActionToClose()
        WorkItem.Services.Get(Of IBuildParticipantService)(True).ParticipantWizardFlowActionResult = BusinessEntities.ParticipantWizrdFlowAction.StopWizard

    End Sub
    ''' <summary>
    ''' Called by MakeMemberAsParticipant before it closes the view, so the MakeParticipant result
    ''' is in place when the view goes away.
    ''' </summary>
    Public Sub SetParticipantWizardFlowActionToMakeParticipant()
        WorkItem.Services.Get(Of IBuildParticipantService)(True).ParticipantWizardFlowActionResult = BusinessEntities.ParticipantWizrdFlowAction.MakeParticipant

    End Sub

    ''' <summary>
    ''' Reads the data module's current member each time, so once OnViewReady assigns a newly
    ''' created member this property returns that member.
    ''' </summary>
    Public ReadOnly Property FamilyMember() As cFamilyMember
        Get
            Return _datamodule.CurrentFamilyMember
        End Get
    End Property

    Public Property MemberID() As Guid
        Get
            Return _memberID
        End Get
        Set(ByVal value As Guid)
            _memberID = value
        End Set
    End Property
    Public Property ViewLevel() As Boolean
        Get
            Return _viewlevel
        End Get
        Set(ByVal value As Boolean)
            _viewlevel = value
        End Set
    End Property

    ''' <summary>
    ''' Asks the login service for the user's application settings on each access.
    ''' </summary>
    Public ReadOnly Property userAppSettings() As Infrastructure.Interface.BusinessEntities.cUserApplicationSettings
        Get
            Dim loginSrv As ILoginService = WorkItem.Services.Get(Of ILoginService)(True)
            Return loginSrv.GetUserApplicationSetting()

        End Get
    End Property


    ''' <summary>
    ''' The data module and code service come in through constructor injection; the system parameter
    ''' and local agency services arrive later through the property setters.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal dataModule As IClinicServicesDataModuleService, <ServiceDependency()> ByVal codeService As ICodeService)
        _datamodule = dataModule
        _codeService = codeService

    End Sub

    ''' <summary>
    ''' Sets up the screen once the view exists: captures the starting type and hide reason, reads
    ''' the staff name and DOB permission, picks or creates the current member, binds it, then runs
    ''' Validate with doExitFor True so the first problem shows on the status bar at once.
    ''' </summary>
    Public Overrides Sub OnViewReady()
        ' CanClose is turned off on the modal workspace here; OnCloseView is the path in this
        ' class that closes the view after its record updates.
        _myWorkSpace = WorkItem.Workspaces("ModalWindows")
        _myWorkSpace.CanClose = False

        ' Captured before any member is created, so both values stay empty for a new member; a
        ' Nothing hide reason is stored as empty so later string comparisons treat it as empty
        ' text.
        If Not (FamilyMember Is Nothing) Then
            _oldType = FamilyMember.CurrentTypeCode.Trim
            oldHideReasonCd = FamilyMember.HideReasonCd
            If oldHideReasonCd Is Nothing Then
                oldHideReasonCd = String.Empty
            End If

        End If

        Dim objFamilyMember As cFamilyMember
        ' Must run before any alias is created so CreateAlias has a staff name to stamp.
        GatherLoginUserInfo()
        If Not (_datamodule Is Nothing) Then
            GetPermissionforclinic(_datamodule.CurrentFamilyClinicID)
        End If

        ' No current member means the screen is adding one: the new member is added to the family
        ' list and made current before InitializeMember runs, so FamilyMember below already refers
        ' to it.
        If _datamodule.CurrentFamilyMember Is Nothing Then
            objFamilyMember = CreateFamilyMember()
            Data.cFamilyMemberList.Add(objFamilyMember)
            _datamodule.CurrentFamilyMember = objFamilyMember
            objFamilyMember.IsInEditMode = False
            _datamodule.InitializeMember(objFamilyMember)
            ' When the new member is the only one in the family and holds no endorser, additional
            ' endorser, proxy or inactive role, it gets ParentGuardianIn, making it the family's
            ' first endorser.
            If Data.cFamilyMemberList.Count = 1 AndAlso _
                Not FamilyMember.IsEndorser AndAlso _
                Not FamilyMember.IsAdditionalEndorser AndAlso _
                Not FamilyMember.IsProxy AndAlso _
                Not FamilyMember.IsInactiveEndorser AndAlso _
                Not FamilyMember.IsInactiveProxy Then
                objFamilyMember.ParentGuardianIn = True
            End If
        Else
            ' Reusing the current member: its IsInEditMode decides whether the screen treats it as
            ' an existing member.
            objFamilyMember = _datamodule.CurrentFamilyMember
            IsExistingMember = objFamilyMember.IsInEditMode

        End If

        ' The state entry keyed by the text True, when present, supplies the view-level flag that
        ' DOBChangeEnabled checks.
        If WorkItem.State.Item(CStr(True)) Is Nothing = False Then
            ViewLevel = WorkItem.State.Item(CStr(True))
        End If


        View.SetBindingSource(objFamilyMember)

        MyBase.OnViewReady()
        ' For a new member Validate has already run inside CreateFamilyMember; this call comes
        ' after binding and the base setup.
        Validate(objFamilyMember, True)
    End Sub
    ''' <summary>
    ''' Looks up the logged-in staff member's name by staff ID and keeps it for CreateAlias.
    ''' </summary>
    Private Sub GatherLoginUserInfo()
        Dim loginSrv As ILoginService = WorkItem.Services.Get(Of ILoginService)()
        _currentStaffName = loginSrv.GetUserName(loginSrv.GetStfpID)

    End Sub
    Public Sub ChoosePersonPopup()
        RaiseEvent LoadChoosePersonPopUp(Me, New EventArgs)
    End Sub


    ''' <summary>
    ''' Refreshes income family descriptions from member names in two passes: first each income
    ''' family takes the name of the member whose FFMemberID equals its EconomicUnitNr; then, for an
    ''' endorser (ParentGuardianIn), the open income families minus foster-child ones are counted
    ''' and, if exactly one is left, it is renamed after the endorser.
    ''' </summary>
    Public Sub UpdateIncomeFamily()
        For Each incFamily As cIncomeFamily In Data.cIncomeFamilyList
            For Each incFamMember As cFamilyMember In Data.cFamilyMemberList
                If Convert.ToInt64(incFamMember.FFMemberID) = incFamily.EconomicUnitNr Then
                    Dim name As String
                    ' Descriptions hold at most 40 characters, so names are cut to their first 40;
                    ' a 45-character name keeps its first 40, and the same cut is applied wherever
                    ' names and descriptions are compared.
                    If incFamMember.FullNameFirstNameFirst.Length > 40 Then
                        name = incFamMember.FullNameFirstNameFirst.Substring(0, 40)
                    Else
                        name = incFamMember.FullNameFirstNameFirst
                    End If
                    incFamily.Description = name
                End If
            Next
        Next

        For Each incFamily As cIncomeFamily In Data.cIncomeFamilyList
            For Each incFamMember As cFamilyMember In Data.cFamilyMemberList
                ' Only endorsers trigger the second pass; other members leave income family
                ' descriptions as the first pass set them.
                If incFamMember.ParentGuardianIn Then
                    Dim finalIncFamList As New ClientList(Of cIncomeFamily)
                    Dim hashCols As New Hashtable

                    ' Starts from every income family with no end date, that is, still open.
                    finalIncFamList.AddRange(Data.cIncomeFamilyList.FindAll(Function(c) c.EndDt.HasValue = False))

                    For Each fosterIncFamily As cIncomeFamily In Data.cIncomeFamilyList
                        ' Hashtable.Add throws on a key that is already present, so the key table
                        ' is cleared before each foster income family is checked.
                        hashCols.Clear()
                        For Each participant As cParticipant In Data.AllParticipants
                            If participant.IsFosterChild Then
                                If participant.FullNameFirstNameFirst.Length > 40 Then
                                    ' A foster child's income family is recognized by a
                                    ' description equal to the child's cut name; it is looked up
                                    ' by ID in the full list and dropped from the working list,
                                    ' and Exit For stops after the first matching child.
                                    If fosterIncFamily.Description = participant.FullNameFirstNameFirst.Substring(0, 40) Then
                                        hashCols.Add("ID", fosterIncFamily.ID)
                                        finalIncFamList.Remove(Data.cIncomeFamilyList.FindFirstInTheList(hashCols))
                                        Exit For
                                    End If
                                Else
                                    If fosterIncFamily.Description = participant.FullNameFirstNameFirst Then
                                        hashCols.Add("ID", fosterIncFamily.ID)
                                        finalIncFamList.Remove(Data.cIncomeFamilyList.FindFirstInTheList(hashCols))
                                        Exit For
                                    End If
                                End If

                            End If
                        Next
                    Next

                    ' Renaming happens only when exactly one open non-foster income family
                    ' remains; with none or several left, descriptions are not changed here.
                    If finalIncFamList.Count = 1 Then
                        Dim name As String
                        If incFamMember.FullNameFirstNameFirst.Length > 40 Then
                            name = incFamMember.FullNameFirstNameFirst.Substring(0, 40)
                        Else
                            name = incFamMember.FullNameFirstNameFirst
                        End If
                        finalIncFamList(0).Description = name
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Order matters: names are refreshed before the initial income family is created so it picks
    ''' up the current name, and the wizard result is set before OnCloseView disposes this
    ''' presenter.
    ''' </summary>
    Public Sub MakeMemberAsParticipant()
        UpdateIncomeFamily()
        Me.CheckAndCreateInitialIncomeFamily()
        Me.SetParticipantWizardFlowActionToMakeParticipant()

        Me.OnCloseView()
    End Sub
    Public Sub EnrollmentPopup()
        RaiseEvent LoadEnrollmentPopUp(Me, New EventArgs)

    End Sub

    Public Sub ChangeMemberTypePopup()
        RaiseEvent LoadChangeMemberTypePopUp(Me, New EventArgs)
    End Sub

    Public Sub ProxyEndorserHistoryPopup()
        RaiseEvent LoadProxyEndorserHistoryPopUp(Me, New EventArgs)
    End Sub

    Public Sub AliasesPopup()
        RaiseEvent LoadAliasesPopUp(Me, New EventArgs)
    End Sub

    Public Sub FamilyMemberPopup()
        RaiseEvent LoadMemberHistoryPopUp(Me, New EventArgs)
    End Sub
    ''' <summary>
    ''' Non-participants may always change type; a participant may only when it has a current
    ''' category, is not a foster child and that category is B, N or P. A participant with no
    ''' current category gets False, the Boolean default.
    ''' </summary>
    Public Function EnableChangeMemberType() As Boolean
        Dim enbl As Boolean

        If FamilyMember.IsParticipant Then
            If Not FamilyMember.cParticipantList(0).CurrentParticipantType Is Nothing Then
                Dim PTypeCd As String = FamilyMember.cParticipantList(0).CurrentParticipantType.ParticipantTypeCD
                enbl = Not FamilyMember.cParticipantList(0).IsFosterChild AndAlso (PTypeCd.IsEqual("B") OrElse PTypeCd.IsEqual("N") OrElse PTypeCd.IsEqual("P"))

            End If
        Else
            enbl = True
        End If
        Return enbl
    End Function
    ''' <summary>
    ''' Builds an alias tied to the current member's ID, stamps it with the staff name gathered in
    ''' OnViewReady and adds it to that member's alias list; nothing is saved here.
    ''' </summary>
    Public Sub CreateAlias(ByVal fName As String, ByVal mName As String, ByVal lName As String, ByVal suffix As String)
        Dim memberAlias As New cFMAlias(True, _datamodule.CurrentFamilyMember.ID)
        memberAlias.FirstName = fName
        memberAlias.MiddleName = mName
        memberAlias.LastName = lName
        memberAlias.LastNameSuffix = suffix

        memberAlias.ModifiedUserName = _currentStaffName
        _datamodule.CurrentFamilyMember.cFMAliasList.Add(memberAlias)

    End Sub

    ''' <summary>
    ''' Builds a new member for the family, taking FFMemberID from the root work item if one was
    ''' left there, and validates it so the first problem reaches the status bar.
    ''' </summary>
    Public Function CreateFamilyMember() As cFamilyMember
        Dim tmpFFMemberID As Int32 = 0

        ' The FFMemberID item is removed once read, so it applies to a single new member; with no
        ' item the ID stays 0.
        If (WorkItem.RootWorkItem.Items.Contains("FFMemberID")) Then
            tmpFFMemberID = WorkItem.RootWorkItem.Items.Item("FFMemberID")
            WorkItem.RootWorkItem.Items.Remove(WorkItem.RootWorkItem.Items.Item("FFMemberID"))
        End If
        Dim famMembr As New cFamilyMember(True, Data.ID)
        MemberID = famMembr.ID
        famMembr.FFMemberID = tmpFFMemberID
        Validate(famMembr, True)
        Return famMembr

    End Function

    ''' <summary>
    ''' Drops the member from the family and then removes at most one linked income family: one is
    ''' linked when its trimmed description equals the member's cut name ignoring case, or its
    ''' EconomicUnitNr equals the member's FFMemberID.
    ''' </summary>
    Public Sub RemoveCurrent(ByVal familyMember As cFamilyMember)

        ' Members already saved go to the deleted list so their removal can be stored; new members
        ' are just dropped from the list.
        If Not familyMember.IsNew Then
            Data.cFamilyMemberDeletedList.Add(familyMember)
        End If
        Data.cFamilyMemberList.Remove(familyMember)
        Dim incomeExists As Boolean = False
        Dim totalIncomeFamiles As Integer = 0
        Dim memberName As String
        ' A member with no name gets an empty name, so only an income family with a blank
        ' description or a matching EconomicUnitNr links to it.
        If String.IsNullOrEmpty(familyMember.FullNameFirstNameFirst) Then
            memberName = String.Empty
        Else

            If familyMember.FullNameFirstNameFirst.Length > 40 Then
                memberName = familyMember.FullNameFirstNameFirst.Substring(0, 40)
            Else
                memberName = familyMember.FullNameFirstNameFirst

            End If
        End If
        Dim incFmID As Int32 = familyMember.FFMemberID

        ' Scans income families by index until one is removed; after RemoveAt the loop ends
        ' through incomeExists, so the shifted index is not used again.
        While incomeExists = False AndAlso Data.cIncomeFamilyList.Count > 0 AndAlso totalIncomeFamiles < Data.cIncomeFamilyList.Count

            If Data.cIncomeFamilyList(totalIncomeFamiles).Description.Trim().Equals(memberName.Trim, StringComparison.CurrentCultureIgnoreCase) OrElse Data.cIncomeFamilyList(totalIncomeFamiles).EconomicUnitNr = incFmID Then

                Dim mustBeDeleted As Boolean = False

                ' An endorser's linked income family is removed outright.
                If familyMember.ParentGuardianIn Then
                    mustBeDeleted = True
                End If

                'Make sure it is the only one that points to the family member
                Dim PointsToAnotherMember As Boolean = False
                For Each thisfm As cFamilyMember In Data.cFamilyMemberList

                    ' Each remaining member is tested with the same 40-character cut and matching
                    ' rules used for the member being removed.
                    If thisfm IsNot familyMember Then
                        Dim thisfmMemberName As String = String.Empty
                        If String.IsNullOrEmpty(thisfm.FullNameFirstNameFirst) Then
                            thisfmMemberName = String.Empty
                        Else

                            If thisfm.FullNameFirstNameFirst.Length > 40 Then
                                thisfmMemberName = thisfm.FullNameFirstNameFirst.Substring(0, 40)
                            Else
                                thisfmMemberName = thisfm.FullNameFirstNameFirst

                            End If
                        End If
                        If Data.cIncomeFamilyList(totalIncomeFamiles).Description.Trim().Equals(thisfmMemberName.Trim, StringComparison.CurrentCultureIgnoreCase) _
                            OrElse Data.cIncomeFamilyList(totalIncomeFamiles).EconomicUnitNr = thisfm.FFMemberID Then

                            'There are two family members with the same name. In this case, 
                            'we can't assume that the income family record that is being deleted (because the 
                            'member is being deleted) is associated with the person being deleted because the 
                            'income family record wasn't associated with either specific family member ID nor specific name.
                            'This can happen if two different people in the same family member with the same FirstNameFirst and
                            'one member is deleted. We keep the income family record because there is no way of knowing which family member
                            'it belongs to. Note: If the two family members were entered as Junior and Senior, the user can change Junior to Senior
                            'and then delete the "new" Junior. 
                            PointsToAnotherMember = True
                            Exit For
                        End If

                    End If
                Next

                ' No other member matches, so the income family belongs to the removed member and
                ' is deleted.
                If Not PointsToAnotherMember Then
                    mustBeDeleted = True
                End If

                If mustBeDeleted Then
                    ' Saved income families go to the deleted list; unsaved ones are just dropped.
                    If Not Data.cIncomeFamilyList(totalIncomeFamiles).IsNew Then
                        Data.cIncomeFamilyDeletedList.Add(Data.cIncomeFamilyList(totalIncomeFamiles))
                    End If
                    Data.cIncomeFamilyList.RemoveAt(totalIncomeFamiles)
                    incomeExists = True
                End If
                
            End If
            totalIncomeFamiles += 1
        End While
    End Sub

    ''' <summary>
    ''' Removes a member that is being edited, together with its participant's appointment links
    ''' and, for a foster child, the foster income family; the participant record itself stays on
    ''' the removed member's list.
    ''' </summary>
    Public Sub RemoveCurrentEditVersion(ByVal familyMember As cFamilyMember)
        If Not familyMember.IsNew Then
            Data.cFamilyMemberDeletedList.Add(familyMember)
        End If
        Data.cFamilyMemberList.Remove(familyMember)

        'Delete appointmentParticipants if any
        Dim partToCheck As cParticipant = Nothing

        ' Only the first participant record is handled.
        If familyMember.cParticipantList.Count > 0 Then
            partToCheck = familyMember.cParticipantList(0)
        End If

        If Not partToCheck Is Nothing Then
            ' Remove AppointmentParticipant records
            Dim deleteAppointments As ClientList(Of cAppointment)
            deleteAppointments = New ClientList(Of cAppointment)
            For Each appt As cAppointment In Appointments
                Dim qp As ClientList(Of cAppointmentParticipant) = appt.cAppointmentParticipantList
                ' Matching rows are collected before RemoveAll so the same rows can be put on the
                ' appointment's deleted list.
                Dim apl As IEnumerable(Of cAppointmentParticipant) = qp.FindAll(Function(ap As cAppointmentParticipant) ap.Part_ID = partToCheck.ID)

                If Not apl Is Nothing AndAlso apl.Count > 0 Then

                    appt.cAppointmentParticipantDeletedList.AddRange(apl)
                    appt.cAppointmentParticipantList.RemoveAll(Function(ap As cAppointmentParticipant) ap.Part_ID = partToCheck.ID)

                    ' An appointment left with no participants is queued for deletion;
                    ' appointments still holding other participants stay.
                    If appt.cAppointmentParticipantList.Count = 0 Then


                        deleteAppointments.Add(appt)
                    End If
                End If
            Next
            ' Queued appointments are removed only after the loop over Appointments has finished,
            ' so that enumeration is not disturbed even if it shares a list with cAppointmentList.
            If deleteAppointments.Count > 0 Then
                For Each app As cAppointment In deleteAppointments
                    _datamodule.BenefitFamilyDatasetEntity.cAppointmentList.Remove(app)
                    _datamodule.BenefitFamilyDatasetEntity.cAppointmentDeletedList.Add(app)
                Next
            End If

            ' Remove IncomeFamily for the foster child
            If partToCheck.IsFosterChild Then
                ' The foster income family is removed from the family and, when already saved,
                ' added to the deleted list.
                Dim FosterIncomeFamily As cIncomeFamily = familyMember.FosterIncomeFamily
                If Not FosterIncomeFamily Is Nothing Then
                    If Not FosterIncomeFamily.IsNew Then
                        Data.cIncomeFamilyDeletedList.Add(FosterIncomeFamily)
                    End If

                    Data.cIncomeFamilyList.Remove(FosterIncomeFamily)
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Turns a member into a non-participant: its first participant record goes to the deleted list
    ''' if saved, then its appointment links and foster income family are removed much as in
    ''' RemoveCurrentEditVersion.
    ''' </summary>
    Public Sub MakeMemberNoParticipant(ByVal member As cFamilyMember)
        Dim partToCheck As cParticipant = Nothing
        If member.cParticipantList.Count > 0 Then
            partToCheck = member.cParticipantList(0)
        End If

        If Not partToCheck Is Nothing Then
            If Not partToCheck.IsNew Then
                member.cParticipantDeletedList.Add(partToCheck)
            End If
            member.cParticipantList.Remove(partToCheck)

            ' Remove AppointmentParticipant records (nutrition only)
            Dim deleteAppointments As ClientList(Of cAppointment)
            deleteAppointments = New ClientList(Of cAppointment)
            For Each appt As cAppointment In Appointments
                Dim qp As ClientList(Of cAppointmentParticipant) = appt.cAppointmentParticipantList
                Dim apl As IEnumerable(Of cAppointmentParticipant) = qp.FindAll(Function(ap As cAppointmentParticipant) ap.Part_ID = partToCheck.ID)

                If Not apl Is Nothing AndAlso apl.Count > 0 Then

                    appt.cAppointmentParticipantDeletedList.AddRange(apl)
                    appt.cAppointmentParticipantList.RemoveAll(Function(ap As cAppointmentParticipant) ap.Part_ID = partToCheck.ID)

                    ' Unlike RemoveCurrentEditVersion, an emptied appointment is deleted only when
                    ' its AppointmentTypeCd matches 0 through IsEqual; emptied appointments of
                    ' other types are kept.
                    If appt.AppointmentTypeCd.IsEqual("0") AndAlso _
                        appt.cAppointmentParticipantList.Count = 0 Then


                        deleteAppointments.Add(appt)
                    End If
                End If
            Next
            If deleteAppointments.Count > 0 Then
                For Each app As cAppointment In deleteAppointments
                    _datamodule.BenefitFamilyDatasetEntity.cAppointmentList.Remove(app)
                    _datamodule.BenefitFamilyDatasetEntity.cAppointmentDeletedList.Add(app)
                Next
            End If

            ' Remove IncomeFamily for the foster child
            If partToCheck.IsFosterChild Then
                Dim FosterIncomeFamily As cIncomeFamily = FamilyMember.FosterIncomeFamily
                If Not FosterIncomeFamily Is Nothing Then
                    If Not FosterIncomeFamily.IsNew Then
                        Data.cIncomeFamilyDeletedList.Add(FosterIncomeFamily)
                    End If

                    Data.cIncomeFamilyList.Remove(FosterIncomeFamily)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' True as soon as any member in the family has ParentGuardianIn; an empty family gives False.
    ''' </summary>
    Public Function FamilyEndorserExists() As Boolean
        Dim ret As Boolean = False

        For Each mem As cFamilyMember In Data.cFamilyMemberList
            If mem.ParentGuardianIn Then
                ret = True
                Exit For
            End If
        Next
        Return ret

    End Function
    ''' <summary>
    ''' True only for an unsaved family whose single member has ParentGuardianIn.
    ''' </summary>
    Public Function IsInitialEndorser() As Boolean
        Dim ret As Boolean = False
        If Data.IsNew AndAlso Data.cFamilyMemberList.Count = 1 Then
            If Data.cFamilyMemberList(0).ParentGuardianIn Then
                ret = True

            End If
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Creates the endorser's income family when the family has exactly one member and no current
    ''' endorser income family yet; with more members or an existing one nothing happens.
    ''' </summary>
    Private Sub CheckAndCreateInitialIncomeFamily()
        If Data.cFamilyMemberList.Count = 1 AndAlso Data.CurrentEndorserIncomeFamily Is Nothing Then
            Dim newIncFamily As New cIncomeFamily(Data.ID)

            If FamilyMember.FullNameFirstNameFirst.Length > 40 Then
                newIncFamily.Description = FamilyMember.FullNameFirstNameFirst.Substring(0, 40)

            Else
                newIncFamily.Description = FamilyMember.FullNameFirstNameFirst
            End If

            ' The new income family is tied to the member by economic unit number and starts now;
            ' EffectiveDtAsSaved is set equal to EffectiveDt.
            newIncFamily.EconomicUnitNr = Convert.ToInt64(FamilyMember.FFMemberID)
            newIncFamily.EffectiveDt = DateTimeOffset.Now()
            newIncFamily.EffectiveDtAsSaved = newIncFamily.EffectiveDt
            newIncFamily.EffectiveDtDate = newIncFamily.EffectiveDt.Date
            ' InsertDt is taken in UTC while the effective date uses local offset time.
            newIncFamily.InsertDt = DateTime.UtcNow
            Data.cIncomeFamilyList.Add(newIncFamily)
        End If

    End Sub
    ''' <summary>
    ''' Runs the Enterprise Library rules for the member and then extra family checks; each message
    ''' comes from the error service and is added to errmsgs and _validationErrors, and the result
    ''' is True only when no message was collected. With doExitFor True the first message goes to
    ''' the status bar and later checks are skipped; with False every check runs and the status bar
    ''' stays cleared.
    ''' </summary>
    Public Function Validate(ByVal item As cFamilyMember, ByVal doExitFor As Boolean) As Boolean
        ' Cleared on each call so ValidateUpdatedDOB sees only this call's messages.
        _validationErrors = String.Empty
        Dim vr As ValidationResults = Validation. _
                            Validate(Of cFamilyMember)(item)
        Dim errServer As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)

        Dim errmsgs As String = String.Empty
        Dim errorsExit As Boolean = False

        Dim wicresult As WICValidationResult
        View.SetStatusBarError("")
        For Each result As ValidationResult In vr

            ' Each result is cast to WICValidationResult to reach its Parameters; its Message
            ' holds a numeric error code that is converted and looked up next.
            wicresult = result
            'update the public error message with the parameter values
            Dim errorMessage As cErrorMessage = errServer.GetErrorMessage(Convert.ToInt32(result.Message))
            ' Placeholders in the public text are filled from the rule's parameters.
            errorMessage.PublicErrorDc = String.Format(errorMessage.PublicErrorDc, wicresult.Parameters)
            ' Message 9097 uses the configured endorser label in place of the word Endorser.
            If errorMessage.PublicErrorCd = 9097 Then
                errorMessage.PublicErrorDc = errorMessage.PublicErrorDc.Replace("Endorser", EndorserLabel)
            End If

            errmsgs += " " + errorMessage.PublicErrorDc
            _validationErrors += vbNewLine + errorMessage.PublicErrorDc
            If doExitFor Then
                ' Status bar text is the error code followed by the collected messages.
                View.SetStatusBarError(errorMessage.PublicErrorCd.ToString + errmsgs)
                errorsExit = True
                Exit For
            End If
        Next
        ' Duplicate-name check: another member (different ID) whose non-blank full name IsEqual to
        ' this member's adds message 9006; Exit For stops at the first duplicate when doExitFor is
        ' True.
        If errorsExit = False Then
            With Data
                For Each member As cFamilyMember In Data.cFamilyMemberList

                    If member.ID <> item.ID Then
                        If Not String.IsNullOrWhiteSpace(member.FullNameFirstNameFirst) Then
                            If member.FullNameFirstNameFirst.IsEqual(item.FullNameFirstNameFirst) Then
                                Dim em As cErrorMessage = errServer.GetErrorMessage(9006)

                                em.PublicErrorDc = String.Format(em.PublicErrorDc, "Member names within a family")

                                errmsgs += " " + em.PublicErrorDc
                                _validationErrors += vbNewLine + em.PublicErrorDc
                                If doExitFor Then
                                    View.SetStatusBarError(em.PublicErrorCd.ToString + errmsgs)
                                    errorsExit = True
                                    Exit For
                                End If
                            End If
                        End If
                    End If

                Next
            End With
        End If


        'new validation. Missing Endorser, Additional Endorser, Proxy or Participant for new Member
        If Not errorsExit AndAlso
            Not item.ParentGuardianIn AndAlso
            Not item.ParentGuardian2In AndAlso
            Not item.ProxyIn AndAlso
            item.cParticipantList.Count = 0 Then
            ' Message 9089 is added when the member is neither endorser, additional endorser nor
            ' proxy and has no participant record.
            Dim newMember As cErrorMessage = errServer.GetErrorMessage(9089)
            newMember.PublicErrorDc = String.Format(newMember.PublicErrorDc, "Participant Information", "Member Type")
            errmsgs += " " + newMember.PublicErrorDc
            _validationErrors += vbNewLine + newMember.PublicErrorDc
            If doExitFor Then
                View.SetStatusBarError(newMember.PublicErrorCd.ToString + errmsgs)
                errorsExit = True
            End If

        End If

        ' Adding a validation to not allow the changed date of birth to be more than 8 weeks 
        'before the date of birth if the participant who has been given birth is being changed.

        If Not errorsExit AndAlso
            FamilyMember IsNot Nothing AndAlso FamilyMember.IsInEditMode Then
            ' The expected-birth check applies only when the current member is in edit mode, and
            ' then looks at the validated member's first participant.
            Dim part As cParticipant = Nothing

            If item.cParticipantList.Count > 0 Then
                part = item.cParticipantList(0)
                '>----------  Code to validate expected date of birth was entered
                If part.ExpectedBirthDtDate IsNot Nothing AndAlso Not part.ExpectedBirthDtDate.Value.Equals(DateTime.MinValue) Then

                    If item.BirthDtDate IsNot Nothing Then
                        Dim activeBirthDtDate As DateTime = item.BirthDtDate.Value
                        ' The allowed window runs from 56 days before to 140 days after the date
                        ' of birth; with a DOB on day 100, an expected date on day 40 fails with
                        ' 10052 and one on day 250 fails with 10053, while day 44 through day 240
                        ' pass.
                        Dim minExpectedBirthDate As DateTime = activeBirthDtDate.AddDays(-56)       'Minimum expected date is 8 weeks (7 *8) before the date of birth
                        Dim maxExpectedBirthDate As DateTime = activeBirthDtDate.AddDays(140)       'Maximum expected Date is 20 weeks (7 *20) after the date of birth

                        If (part.ExpectedBirthDtDate < minExpectedBirthDate) Then
                            Dim em As cErrorMessage = errServer.GetErrorMessage(10052)
                            em.PublicErrorDc = String.Format(em.PublicErrorDc, "Expected DOB cannot be more than 8 weeks before Date of Birth.")
                            errmsgs += " " + em.PublicErrorDc
                            _validationErrors += vbNewLine + em.PublicErrorDc
                            If doExitFor Then
                                View.SetStatusBarError(em.PublicErrorCd.ToString + " " + String.Format(em.PublicErrorDc, "Expected Date of Birth"))
                                errorsExit = True
                            End If
                        End If
                        If (part.ExpectedBirthDtDate > maxExpectedBirthDate) Then
                            Dim em As cErrorMessage = errServer.GetErrorMessage(10053)
                            em.PublicErrorDc = String.Format(em.PublicErrorDc, "Expected DOB cannot be more than 20 weeks after Date of Birth.")
                            errmsgs += " " + em.PublicErrorDc
                            _validationErrors += vbNewLine + em.PublicErrorDc
                            If doExitFor Then
                                View.SetStatusBarError(em.PublicErrorCd.ToString + " " + String.Format(em.PublicErrorDc, "Expected Date of Birth"))
                                errorsExit = True

                            End If
                        End If
                    End If

                End If
            End If
        End If
        ' If participant is active and Reason Category is entered give error message
        If Not errorsExit AndAlso FamilyMember IsNot Nothing AndAlso _
                   FamilyMember.Participant IsNot Nothing AndAlso _
                   FamilyMember.Participant.IsActiveStatus = True AndAlso _
                   String.IsNullOrWhiteSpace(FamilyMember.HideReasonCd) = False Then

            ' Message 9102 is raised for the current member when its participant is active and a
            ' hide reason is set.
            Dim em As cErrorMessage = errServer.GetErrorMessage(9102)
            errmsgs += " " + em.PublicErrorDc
            _validationErrors += vbNewLine + em.PublicErrorDc
            If doExitFor Then
                View.SetStatusBarError(em.PublicErrorCd.ToString + errmsgs)
                errorsExit = True
            End If
        End If

        ' errmsgs gets text from every check that fires, so this is False whenever any check
        ' fired, in either mode.
        Return errmsgs.Length = 0

    End Function

    ''' <summary>
    ''' Fills message 9040 with the kind of record being deleted and returns True only when the user
    ''' answers Yes.
    ''' </summary>
    Public Function GetDeleteConfirmation(ByVal type As String) As Boolean
        Dim errServer As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim alert As cErrorMessage = errServer.GetErrorMessage(9040)

        alert.PublicErrorDc = String.Format(alert.PublicErrorDc, type)
        Return (MessageBox.Show(alert.PublicErrorDc, "Delete Confirmation", MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question).Equals(DialogResult.Yes))

    End Function

    ''' <summary>
    ''' Shows message 10064 unchanged; True only on Yes.
    ''' </summary>
    Public Function GetRemoveParticipantStatusConfirmation() As Boolean
        Dim errServer As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim alert As cErrorMessage = errServer.GetErrorMessage(10064)

        Return (MessageBox.Show(alert.PublicErrorDc, "No Longer Participant", MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question).Equals(DialogResult.Yes))
    End Function

    ''' <summary>
    ''' Deletion is allowed for a member with no endorser, additional endorser, inactive endorser,
    ''' proxy or inactive proxy role who either is not a participant, or is a participant with one
    ''' application, latest status P and no issued breast pump; a foster child whose foster income
    ''' family holds EBT cards is then refused.
    ''' </summary>
    Public Function CanDelete() As Boolean
        Dim ret As Boolean = True
        Dim mem As cFamilyMember = FamilyMember

        ' AndAlso binds tighter than OrElse, so everything before OrElse forms one group and the
        ' parenthesized non-participant test is the other.
        If mem.IsParticipant AndAlso _
          mem.cParticipantList(0).cApplicationList.Count = 1 AndAlso _
          Not mem.IsEndorser AndAlso _
          Not mem.IsAdditionalEndorser AndAlso _
          Not mem.IsInactiveEndorser AndAlso _
          Not mem.IsProxy AndAlso _
          Not mem.IsInactiveProxy AndAlso _
          mem.cParticipantList(0).MostRecentParticipantStatus.WICStatusCd.TrimEnd = "P" AndAlso
          mem.cParticipantList(0).CurrentBreastPumpSerializedInventoryItemIssued Is Nothing OrElse _
       (Not mem.IsParticipant AndAlso _
       Not mem.IsEndorser AndAlso _
       Not mem.IsAdditionalEndorser AndAlso _
       Not mem.IsInactiveEndorser AndAlso _
       Not mem.IsProxy AndAlso _
       Not mem.IsInactiveProxy) Then
            ret = True

        Else
            ret = False

        End If
        If ret AndAlso mem.IsParticipant AndAlso mem.cParticipantList(0).IsFosterChild AndAlso _
            (Not mem.FosterIncomeFamily Is Nothing) AndAlso (mem.FosterIncomeFamily.cEBTCardList.Count > 0) Then
            ' Can't delete mem currently on the foster EBT-card family list

            ret = False
        End If
        mem = Nothing
        Return ret

    End Function
    ''' <summary>
    ''' Final step of the screen: applies hide-reason type changes, refreshes income family and
    ''' infant names, makes the initial income family, adds an approval record for a new member,
    ''' points the data module at the member's participant, then closes and disposes the view and
    ''' this presenter.
    ''' </summary>
    Public Sub OnCloseView()

        If FamilyMember IsNot Nothing Then
            ' Type updates run only when a hide reason is set, even an empty one.
            If FamilyMember.HideReasonCd IsNot Nothing Then
                UpdateMemberType()
            End If
        End If
        UpdateIncomeFamily()
        UpdateInfantBornList()
        CheckAndCreateInitialIncomeFamily()

        ' Approval and participant handling is for members created in this session; edited members
        ' skip it.
        If Not FamilyMember.IsInEditMode Then

            Dim newType As String = String.Empty
            Dim valid As Boolean = True
            ' valid is True, so these tests pick the first role flag that is set: ParentGuardianIn
            ' gives ENDR, else ParentGuardian2In gives ADEN, else ProxyIn gives PROX; with none
            ' set no code is chosen.
            If valid = FamilyMember.ParentGuardianIn Then
                newType = "ENDR"

            ElseIf valid = FamilyMember.ParentGuardian2In Then
                newType = "ADEN"
            ElseIf valid = FamilyMember.ProxyIn Then
                newType = "PROX"
            End If

            ' A new approval record is added only when there is no current approval or the current
            ' one has already ended, so a member whose approval is still running gets no extra
            ' record.
            If FamilyMember.CurrentProxyEndorserApproval Is Nothing OrElse _
               (FamilyMember.CurrentProxyEndorserApproval.EndDt.HasValue AndAlso _
                FamilyMember.CurrentProxyEndorserApproval.EndDt.Value <= DateTime.Now) Then
                If Not String.IsNullOrEmpty(newType) Then
                    Dim peRecord As New cProxyEndorserApproval(True, FamilyMember.ID, newType)
                    FamilyMember.cProxyEndorserApprovalList.Add(peRecord)
                End If
            End If

            If FamilyMember.cParticipantList.Count > 0 Then
                ' Makes the member's first participant the data module's current participant.
                _datamodule.CurrentParticipant = FamilyMember.cParticipantList(0)
            End If
        End If

        ' The view is disposed only if it implements IDisposable; the presenter disposes itself
        ' last, so nothing in it should run afterwards.
        CloseView()
        If TypeOf View Is IDisposable Then
            CType(View, IDisposable).Dispose()
        End If

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Keeps the proxy/endorser approval history in step with hide-reason changes. The list is
    ''' sorted by begin date first so its last item is the newest record, which the steps below rely
    ''' on.
    ''' </summary>
    Private Sub UpdateMemberType()
        Dim objProxyEndorserApproval As ClientList(Of cProxyEndorserApproval)
        objProxyEndorserApproval = FamilyMember.cProxyEndorserApprovalList
        objProxyEndorserApproval.SortList("BeginDt", System.ComponentModel.ListSortDirection.Ascending)

        ' Undo case: the type differs from the original or last manual code, the hide reason
        ' changed during this session and it is back to its original stored value; a still-unsaved
        ' newest approval is then dropped and the one before it reopened by clearing its end date.
        If FamilyMember.CurrentTypeCode <> FamilyMember.OrigOrLastManTypeCode AndAlso _
            FamilyMember.HideReasonCd <> oldHideReasonCd AndAlso Not FamilyMember.HideReasonCd Is Nothing AndAlso _
            FamilyMember.HideReasonCd.IsEqual(CType(FamilyMember.OriginalValues("HideReasonCd"), String)) Then
            If objProxyEndorserApproval.Item(objProxyEndorserApproval.Count - 1).IsNew Then
                objProxyEndorserApproval.Remove(objProxyEndorserApproval.Item(objProxyEndorserApproval.Count - 1))
                objProxyEndorserApproval.Item(objProxyEndorserApproval.Count - 1).EndDt = Nothing
            End If
        ElseIf FamilyMember.IsDeceased OrElse FamilyMember.IsNoLongerWithFamily Then
            Dim newType As String
            newType = FamilyMember.CurrentTypeCode
            Select Case FamilyMember.CurrentTypeCode
                Case "ADEN"
                    newType = "INEN"
                Case "PROX"
                    newType = "INPX"
            End Select

            If newType <> FamilyMember.CurrentTypeCode Then
                Dim rowsCount As Integer = objProxyEndorserApproval.Count - 1

                ' Each approval without an end date is closed before the inactive record is
                ' appended.
                For x As Integer = 0 To rowsCount
                    If objProxyEndorserApproval(x).EndDt Is Nothing Then
                        If x <> objProxyEndorserApproval.Count - 1 Then
                            ' A record followed by another ends the day before the next begins, or
                            ' on the next one's begin date if that day would fall before its own
                            ' start; with both starting on the same day, it ends on that day.
                            objProxyEndorserApproval(x).EndDt = If((objProxyEndorserApproval(x + 1).BeginDt.AddDays(-1)) < (objProxyEndorserApproval(x).BeginDt), _
                                                                    objProxyEndorserApproval(x + 1).BeginDt, objProxyEndorserApproval(x + 1).BeginDt.AddDays(-1))
                        Else
                            ' The newest open record ends yesterday, or now if yesterday would
                            ' precede its begin date, as for a record begun earlier today.
                            objProxyEndorserApproval(x).EndDt = If((DateTimeOffset.Now.AddDays(-1)) < (objProxyEndorserApproval(x).BeginDt), _
                                                                    DateTimeOffset.Now, DateTimeOffset.Now.AddDays(-1))

                        End If
                    End If
                Next

                ' Appended after the sort, so it sits at the end of the list.
                FamilyMember.cProxyEndorserApprovalList.Add(New cProxyEndorserApproval(True, FamilyMember.ID, newType))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the current member's full name onto the infant-born record that points at this member
    ''' through FmemId in each pregnancy of the current participants, so delivery records follow
    ''' name edits.
    ''' </summary>
    Private Sub UpdateInfantBornList()
        Dim fName As String = FamilyMember.FullNameFirstNameFirst
        With FamilyMember
            For Each part As cParticipant In Data.CurrentParticipants
                For Each preg As cPregnancy In part.cPregnancyList
                    ' A fresh key table per pregnancy, since Hashtable.Add would throw on a second
                    ' FmemId key.
                    Dim fmhash = New Hashtable
                    fmhash.Add("FmemId", .ID)
                    Dim infantBorn As cInfantBorn = preg.cInfantBornList.FindFirstInTheList(fmhash)
                    If Not infantBorn Is Nothing Then
                        infantBorn.InfantFullName = fName
                    End If
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Joins the trimmed name parts with single spaces, skipping empty ones; with an empty first
    ''' name the result starts with a space (middle M and last L give " M L"), and with every part
    ''' empty it is Nothing.
    ''' </summary>
    Private ReadOnly Property GetFullName(ByVal firstname As String, ByVal middlename As String, ByVal lastname As String, ByVal suffix As String) As String
        Get
            Dim checkName As String = Nothing
            If Not String.IsNullOrEmpty(firstname) Then
                checkName = firstname.Trim
            End If
            If Not String.IsNullOrEmpty(middlename) Then
                checkName = checkName + " " + middlename.Trim
            End If
            If Not String.IsNullOrEmpty(lastname) Then
                checkName = checkName + " " + lastname.Trim
            End If
            If Not String.IsNullOrEmpty(suffix) Then
                checkName = checkName + " " + suffix.Trim
            End If

            Return checkName
        End Get
    End Property
    ''' <summary>
    ''' Closes through OnCloseView so the same record updates run as for any other close.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        OnCloseView()

    End Sub
    ''' <summary>
    ''' DOB is editable only outside view level: a non-participant always qualifies, a participant
    ''' only when it has no anthropometric, blood work, interview or risk records and no application
    ''' holding a certification.
    ''' </summary>
    Public Function DOBChangeEnabled() As Boolean

        Dim ret As Boolean = False
        If _viewlevel = False Then
            If _datamodule.CurrentFamilyMember.IsParticipant Then
                ret = ((FamilyMember.cParticipantList(0).cAnthroList.Count = 0) AndAlso _
                    (FamilyMember.cParticipantList(0).cBloodWorkList.Count = 0) AndAlso _
                    (FamilyMember.cParticipantList(0).cInterviewChildList.Count = 0) AndAlso _
                    (FamilyMember.cParticipantList(0).cInterviewInfantList.Count = 0) AndAlso _
                    (FamilyMember.cParticipantList(0).cInterviewPPBFList.Count = 0) AndAlso _
                    (FamilyMember.cParticipantList(0).cInterviewPregnantList.Count = 0) AndAlso _
                    (FamilyMember.cParticipantList(0).cRiskHeaderList.Count = 0)) And _viewlevel = False
                If ret Then
                    If FamilyMember.cParticipantList(0).cApplicationList.Count > 0 Then
                        ' FirstOrDefault finds the first application with any certification; the
                        ' DOB stays editable only when none is found.
                        ret = (FamilyMember.cParticipantList(0).cApplicationList.FirstOrDefault(Function(app As cApplication) app.cCertificationList.Count > 0) Is Nothing)

                    End If
                End If
            Else
                ret = True
            End If
        End If


        Return ret

    End Function
    ''' <summary>
    ''' GetSecurityLevel Used to return the level of rights for a given component.
    ''' </summary>
    ''' <param name="unitName">
    ''' Button to grant or deny access - ex/ "WriteSecureClinic"
    ''' </param>
    ''' <param name="laid">
    ''' Local Agency Identifier - ID of Local agency for currently logged on user.
    ''' </param>
    ''' <param name="clnId">
    ''' Clinic Identifier - ID of Clinic for currently logged on user
    ''' </param>
    ''' <returns>IUnitAccess</returns>
    ''' <remarks></remarks>
    Public Function GetSecurityLevel(unitName As String, _
                                   laid As Guid, _
                                   clnId As Guid) As IUnitAccess
        Return WorkItem.Services.Get(Of ISecurityService)(True).GetUnitPermission(unitName, laid, clnId)

    End Function

    ''' <summary>
    ''' Resolves the local agency from the family's clinic (empty when there is no data module or
    ''' clinic) and asks the security service whether the DOB update unit may execute for that
    ''' agency and the given clinic; the answer is kept in _havePermission and returned.
    ''' </summary>
    Public Function GetPermissionforclinic(ByVal clinicID As Guid) As Boolean

        Dim thislocalAgency As cLocalAgency = Nothing
        If Not (_datamodule Is Nothing) AndAlso _datamodule.CurrentFamilyClinicID <> Guid.Empty Then
            Dim currentClinic As cClinicList = _localAgencyService.GetClinic(_datamodule.CurrentFamilyClinicID)

            thislocalAgency = _localAgencyService.GetLocalAgency(currentClinic.LA_ID)
        End If
        Dim la_id As Guid = If(thislocalAgency Is Nothing, Guid.Empty, thislocalAgency.ID)
        Dim clnID As Guid = clinicID
        Const dobPermission As String = "IN Member/Proxy Update DOB"
        Dim dobAuth As IUnitAccess
        dobAuth = GetSecurityLevel(dobPermission, la_id, clnID)
        If dobAuth.CanExecute Then
            _havePermission = True
        Else
            _havePermission = False
        End If

        Return _havePermission

    End Function
    ''' <summary>
    ''' With special permission the user confirms through Yes/No on message 10606 and True means
    ''' Yes; without it message 10605 is only shown with OK and True comes back when that box
    ''' returns OK.
    ''' </summary>
    Public Function ConfirmDateBirth(ByVal specPerm As Boolean) As Boolean
        Dim ret As Boolean = False
        Dim errorService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)

        If specPerm Then
            If MessageBox.Show(errorService.GetErrorMessage(10606).PublicErrorDc, "Information", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ret = True
            Else
                ret = False
            End If
        Else
            If MessageBox.Show(errorService.GetErrorMessage(10605).PublicErrorDc, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                ret = True
            End If

        End If

        Return ret

    End Function

    ''' <summary>
    ''' Collects every problem with an updated DOB: all Validate messages (doExitFor False) plus
    ''' foster-date checks. When any exist they are shown under message 10607 and True comes back
    ''' after OK; with no problems nothing is shown and False is returned, so True here means
    ''' problems were reported.
    ''' </summary>
    Public Function ValidateUpdatedDOB(ByVal member As cFamilyMember) As Boolean

        Dim errorService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim error_message As String = String.Empty

        Dim part As cParticipant = Nothing
        Dim em As cErrorMessage
        Dim ret As Boolean = False

        ' HasSpecialPermission stays True on the member after this method returns.
        member.HasSpecialPermission = True
        Validate(member, False)
        ' _validationErrors was just reset by Validate, so only this call's messages are taken.
        If Not String.IsNullOrEmpty(_validationErrors) Then
            error_message += _validationErrors
        End If
        If Not FamilyMember Is Nothing AndAlso FamilyMember.IsInEditMode Then
            Dim MinExpectedDOBDate As Date = If(member.BirthDtDate.HasValue, member.BirthDtDate.Value.AddDays(-56), Date.MinValue)
            Dim MaxExpectedDOBDate As Date = If(member.BirthDtDate.HasValue, member.BirthDtDate.Value.AddDays(140), Date.MinValue)
            Dim memberAgeInMons As Long = member.AgeInYearsExcludingThisMonth
            If member.cParticipantList.Count > 0 Then
                part = member.cParticipantList(0)

                ' Changed Member cannot be a participant if the BirthDt is changed to after their fosterchild date
                If member.BirthDtDate IsNot Nothing Then
                    If part.IsFosterChild = True Then
                        ' Foster dates that are unset or MinValue are skipped; otherwise a DOB
                        ' later than the foster child date adds message 9021.
                        If part.FosterChildDt.Equals(Nothing) = False Then
                            If part.FosterChildDt.Equals(Date.MinValue) = False Then
                                If member.BirthDtDate.Value.Date > part.FosterChildDt.Value.Date Then
                                    em = errorService.GetErrorMessage(9021)
                                    em.PublicErrorDc = String.Format(em.PublicErrorDc, "Entered Foster care date", "the DOB")
                                    error_message += vbNewLine + em.PublicErrorDc
                                End If
                            End If
                        End If
                    End If

                    ' Same test against the foster family change date.
                    If part.IsFosterChild = True Then
                        If part.FosterChildChangeDt.Equals(Nothing) = False Then
                            If part.FosterChildChangeDt.Equals(Date.MinValue) = False Then
                                If member.BirthDtDate.Value.Date > part.FosterChildChangeDt.Value.Date Then
                                    em = errorService.GetErrorMessage(9021)
                                    em.PublicErrorDc = String.Format(em.PublicErrorDc, "Changed Foster families date", "the DOB")
                                    error_message += vbNewLine + em.PublicErrorDc
                                End If
                            End If
                        End If
                    End If

                End If ' Birthtdtdate Isnot nothing
            End If
        End If
        If Not String.IsNullOrEmpty(error_message) Then
            Dim saveError As cErrorMessage
            saveError = errorService.GetErrorMessage(10607)

            ' Message 10607 heads the list, followed by each problem on its own line.
            error_message = error_message.Insert(0, saveError.PublicErrorDc + vbNewLine)
            If MessageBox.Show(error_message, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                ret = True

            End If
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Works out what a new date of birth changes in a child or infant participant's records.
    ''' Called with makechanges False it lists the effects, marks affected records and asks Yes/No,
    ''' returning True or False as text, or an empty string when nothing is affected; called with
    ''' makechanges True it writes to the marked records and returns an empty string. The preview
    ''' call must come first, since the applying call reads what it marked.
    ''' </summary>
    Public Function DOBImpacts(ByVal member As cFamilyMember, _
                                    ByVal makechanges As Boolean, _
                                    ByVal prevDateBirth As Nullable(Of DateTimeOffset)) As String

        Dim errorService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim error_message As String = String.Empty
        Dim returnValue As String = String.Empty

        Dim validerror As New StringBuilder
        Dim birthdate As DateTime = DateTime.MinValue
        Dim DateBirthOffSet As Nullable(Of DateTimeOffset) = Nothing
        Dim currPart As cParticipant = Nothing
        ' Read again on each call so the end-date calculations below use the current food issuance
        ' cycle setting.
        SetCalendarCycle()

        'Fired when change family member into participant
        If Not member Is Nothing AndAlso member.IsInEditMode Then

            ' birthdate keeps MinValue and DateBirthOffSet stays empty when the member has no
            ' usable DOB; steps that need the offset then change nothing.
            If member.BirthDt IsNot Nothing AndAlso member.BirthDt.Value.Date <> Date.MinValue Then
                birthdate = member.BirthDt.Value.Date
                DateBirthOffSet = New DateTimeOffset(birthdate)
            End If
            If member.IsParticipant Then
                If member.cParticipantList.Count > 0 Then
                    currPart = member.cParticipantList(0)
                End If
            End If

            If Not currPart Is Nothing AndAlso Not String.IsNullOrEmpty(currPart.CurrentParticipantTypeCd) Then
                ' Everything below applies only to participants whose current category code is C
                ' or I.
                If currPart.CurrentParticipantTypeCd.Equals("C") OrElse _
                            currPart.CurrentParticipantTypeCd.Equals("I") Then

                    ' Preview: find the pregnancy record whose infant-born list holds this member,
                    ' looking first at the mother named by MomPart_ID and otherwise at every
                    ' participant's pregnancies.
                    If Not makechanges Then
                        Dim objPreg As cPregnancy = Nothing
                        Dim objParticipant As cParticipant = Nothing
                        Dim motherPartId As Guid
                        If Not currPart.MomPart_ID Is Nothing Then
                            motherPartId = currPart.MomPart_ID.Value

                        End If
                        Dim momInfantHash As New Hashtable
                        momInfantHash.Add("FmemId", member.ID)

                        ' motherPartId stays Guid.Empty when MomPart_ID is not set, which skips
                        ' the mother search.
                        If Not motherPartId.Equals(Guid.Empty) Then
                            Dim momHash As New Hashtable
                            momHash.Add("ID", motherPartId)
                            For Each Mem As cFamilyMember In _datamodule.BenefitFamily.cFamilyMemberList
                                objParticipant = Mem.cParticipantList.FindFirstInTheList(momHash)
                                If Not objParticipant Is Nothing Then
                                    'Infant has been entered in the pregnancy/delivery record when a mother was selected
                                    Exit For
                                End If
                            Next
                        End If

                        'Get the pregnancy record associated with the member being entered as a participant
                        If Not objParticipant Is Nothing Then

                            ' Among the mother's pregnancies, the first whose infant-born list
                            ' contains this member's FmemId is taken.
                            For Each pregObj As cPregnancy In objParticipant.cPregnancyList
                                If Not pregObj.cInfantBornList.FindFirstInTheList(momInfantHash) Is Nothing Then
                                    objPreg = pregObj
                                    Exit For
                                End If
                            Next
                        Else
                            For Each mem As cFamilyMember In _datamodule.BenefitFamily.cFamilyMemberList
                                For Each part As cParticipant In mem.cParticipantList
                                    For Each pregObj As cPregnancy In part.cPregnancyList
                                        If Not pregObj.cInfantBornList.FindFirstInTheList(momInfantHash) Is Nothing Then
                                            objPreg = pregObj
                                            Exit For
                                        End If
                                    Next
                                Next
                            Next

                        End If



                        ' Only a pregnancy with an actual delivery date is marked; the applying
                        ' call moves that date to the new DOB.
                        If Not objPreg Is Nothing Then
                            If Not objPreg Is Nothing AndAlso objPreg.ActualDeliveryDt IsNot Nothing Then
                                PregRecMArkedForChange = objPreg
                                If DateBirthOffSet.HasValue Then
                                    returnValue += vbNewLine + "Pregnancy – Actual Delivery Date changed to " + DateBirthOffSet.Value.Date.ToShortDateString
                                End If
                            End If
                        End If
                    Else
                        ' Applying: the marked pregnancy's delivery date becomes the new DOB, with
                        ' the offset and date-only forms set together so they agree.
                        If Not PregRecMArkedForChange Is Nothing Then
                            If DateBirthOffSet.HasValue Then
                                PregRecMArkedForChange.ActualDeliveryDt = DateBirthOffSet
                                PregRecMArkedForChange.ActualDeliveryDtDate = DateBirthOffSet.GetDateOnly()
                            End If

                        End If
                    End If ' not make change

                    If Not makechanges Then
                        ' Reset to 0 before the birth-measurement search, so a preview that finds
                        ' no such record leaves 0 rather than an earlier value.
                        _newWeekGestation = Nothing

                        If Not currPart Is Nothing AndAlso _
                                member.BirthDt IsNot Nothing AndAlso _
                                    currPart.cAnthroList.Count > 0 Then
                            For Each anthroRec As cAnthro In currPart.cAnthroList
                                ' Only the first anthropometric record flagged as a birth
                                ' measurement is marked.
                                If anthroRec.BirthMeasureIn Then
                                    anthroRecMArkedForChange = anthroRec
                                    If DateBirthOffSet.HasValue Then
                                        returnValue += vbNewLine + "Anthropometrics – Birth Measurement Date changed to " + DateBirthOffSet.Value.Date.ToShortDateString
                                    End If
                                    _newWeekGestation = currPart.CalcWksGestBasedOnPregRecord(Nothing)
                                    ' Weeks and days are read from the decimal as whole part and
                                    ' first decimal digit: 38.3 gives 38 weeks and 3 days, shown
                                    ' as "38 3/7".
                                    Dim wksGest As Integer = Convert.ToInt32(Decimal.Truncate(_newWeekGestation))
                                    Dim days As Integer = Convert.ToInt32(Decimal.Remainder(_newWeekGestation, 1) * 10)
                                    Dim gestationStr = String.Concat(wksGest.ToString, " ", days.ToString, "/7")
                                    ' The gestation line is listed when the record has no weeks
                                    ' yet or its stored value differs from the new calculation.
                                    If anthroRecMArkedForChange.WeeksGestationNr Is Nothing OrElse _
                                        Not anthroRecMArkedForChange.WeeksGestationNr Is Nothing AndAlso _
                                        _newWeekGestation <> anthroRecMArkedForChange.WeeksGestationNr Then

                                        returnValue += vbNewLine + "Anthropometrics – Calculated Weeks Gestation changed to " + gestationStr
                                    End If
                                    Exit For
                                End If
                            Next
                        End If

                    Else
                        ' Applying: the marked birth measurement takes the new DOB as its
                        ' collected date.
                        If Not anthroRecMArkedForChange Is Nothing Then
                            If DateBirthOffSet.HasValue Then
                                anthroRecMArkedForChange.CollectedDt = DateBirthOffSet
                            End If

                            ' Weeks gestation and prematurity are only updated when the calculated value differs
                            If anthroRecMArkedForChange.WeeksGestationNr Is Nothing OrElse _
                            _newWeekGestation <> anthroRecMArkedForChange.WeeksGestationNr Then
                                anthroRecMArkedForChange.WeeksGestationNr = _newWeekGestation
                                ' Prematurity is recalculated by the data module right after the
                                ' new weeks are stored.
                                _datamodule.DeterminePremature(currPart, anthroRecMArkedForChange)
                            End If
                        End If
                    End If


                    ' An infant whose age is now between 1 and 5 years becomes a child; marking
                    ' the letter in the preview lets the certification end-date calculations
                    ' further down already use the child rules.
                    If currPart.AgeInYears >= 1 AndAlso _
                       currPart.AgeInYears <= 5 AndAlso _
                        Not currPart.IsChild AndAlso _
                            currPart.CurrentParticipantTypeCd.Equals("I") Then
                        'Change into a child
                        If makechanges Then
                            ' Applying writes a new category record with the code padded to four
                            ' characters and the current staff ID.
                            currPart.CreateParticipantType(currPart, "C   ", GetStaffPersonId)
                        Else
                            ParticipantTypeMArkedForChange = "C"
                            returnValue += vbNewLine + "The change to the Date of Birth makes this infant a child. A new Participant Category record will be created with category = child."
                        End If
                    End If


                    ' A child now under one year becomes an infant, handled the same way.
                    If currPart.AgeInYears < 1 AndAlso _
                                Not currPart.IsInfant AndAlso _
                                    currPart.CurrentParticipantTypeCd.Equals("C") Then
                        If makechanges Then
                            currPart.CreateParticipantType(currPart, "I   ", GetStaffPersonId)
                        Else
                            'Change into an infant
                            ' Child’s Age changed from child to infant; Participant Category date field set to new Date of Birth; 
                            ' Available Change: yes; Shift if < 1 year today; Shift if > 1 year forward or back/no change.
                            ParticipantTypeMArkedForChange = "I"
                            returnValue += vbNewLine + "The change to the Date of Birth makes this child an infant. A new Participant Category record will be created with category = infant"
                        End If
                    End If

                    ' Changed DOBs are supposed to impact to the cert records if the startdt, enddt are empty as well.
                    If Not makechanges Then
                        ' Preview: the earliest certification of the oldest application is marked
                        ' when it starts before the new DOB, and applying moves its start to the
                        ' DOB.
                        Dim initialApplicationCert As cCertification = InitialApplicationCertification(currPart)

                        If Not initialApplicationCert Is Nothing AndAlso _
                            Not (initialApplicationCert.StartDt.Equals(Nothing)) AndAlso _
                                Not initialApplicationCert.StartDt.Date.Equals(Date.MinValue) AndAlso _
                                    initialApplicationCert.StartDt.Date < birthdate Then
                            If Not initialApplicationCert.StartDt = Date.MinValue Then
                                InitialCertMArkedForChange = initialApplicationCert
                                returnValue += vbNewLine + "Certification Dated {0} changed to the new Date Of Birth".Replace("{0}", initialApplicationCert.StartDt.Date.ToShortDateString)
                            End If
                        End If
                    Else
                        ' Applying: the marked initial certification starts on the new DOB.
                        If Not InitialCertMArkedForChange Is Nothing AndAlso _
                            DateBirthOffSet.HasValue Then
                            InitialCertMArkedForChange.StartDt = DateBirthOffSet

                        End If
                    End If

                    If Not makechanges Then
                        ' Preview: the newest certification whose end date lies after the new DOB
                        ' gets a recalculated end date; it is marked only when the new date
                        ' differs, and applying writes the stored newCED.
                        Dim latestApplicationCert As cCertification = LatestApplicationCertification(currPart)

                        If Not latestApplicationCert Is Nothing AndAlso _
                            Not (latestApplicationCert.CertificationEndDt.Equals(Nothing)) AndAlso _
                                Not latestApplicationCert.CertificationEndDt.Equals(Date.MinValue) AndAlso _
                                    latestApplicationCert.CertificationEndDt.Date > birthdate Then


                            If Not latestApplicationCert.CertificationEndDt = Date.MinValue Then

                                'Calculate new CED.
                                'if earlier changes impacted the CED, we want that  change to figure in this change 
                                _CED = CalculateEndDate(_datamodule.BenefitFamily, currPart, latestApplicationCert, True, birthdate)

                                If Not _CED.Equals(Nothing) AndAlso Not _CED.Date.Equals(Date.MinValue) Then
                                    If _CED.Date > Date.Today Then

                                        ' An end date after today is shifted by 240 minutes before
                                        ' being turned into an offset.
                                        _CED = _CED.AddMinutes(240)
                                    End If
                                    newCED = Nothing
                                    newCED = New DateTimeOffset(_CED)

                                    ' Only the date parts are compared, so a time-of-day
                                    ' difference alone does not mark the record.
                                    If latestApplicationCert.CertificationEndDt.Date <> newCED.Value.Date Then
                                        LastCertMArkedForChange = latestApplicationCert

                                        If Not newCED Is Nothing Then
                                            returnValue += vbNewLine + "Certification Dated {0} - CED changed to ".Replace("{0}", latestApplicationCert.StartDt.Date.ToShortDateString) + newCED.Value.Date.ToShortDateString

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' Applying writes the end date calculated in the preview, not a fresh one.
                        If Not LastCertMArkedForChange Is Nothing AndAlso _
                           Not newCED Is Nothing Then
                            LastCertMArkedForChange.CertificationEndDt = newCED.Value

                        End If
                    End If

                    ' VOC dates earlier than the new DOB are moved up to it; the preview lists
                    ' them only for applications with a real application date.
                    For Each app As cApplication In currPart.cApplicationList

                        If Not app.VOCLastCertBegDt Is Nothing AndAlso _
                           app.VOCLastCertBegDt.Value.Date < birthdate Then
                            If makechanges Then
                                app.VOCLastCertBegDt = birthdate
                            Else
                                If Not app.ApplicationDt = Date.MinValue Then

                                    returnValue += vbNewLine + "Application Dated {0} - VOC Last Certification Begin Date changed to the new Date of Birth ".Replace("{0}", app.ApplicationDt.Date.ToShortDateString)
                                End If
                            End If


                        End If
                        ' Same rule for the VOC benefit start date.
                        If Not app.VOCBenefitStartDt.Equals(Nothing) AndAlso _
                            app.VOCBenefitStartDt.Value.Date < birthdate Then
                            If makechanges Then
                                app.VOCBenefitStartDt = birthdate
                            Else
                                If Not app.ApplicationDt = Date.MinValue Then
                                    returnValue += vbNewLine + "Application Dated {0} - VOC Last Benefits Start Date changed to the new Date of Birth".Replace("{0}", app.ApplicationDt.Date.ToShortDateString)
                                End If
                            End If

                        End If

                        ' If NO, BDOB impacts the CEED such that change is within a different month the CEED should be set to end of the month
                        ' else if CEED equals date of birth previous CEED was within the same month so
                        ' set CEED set to End of month based on the New Date of Birth
                        For Each appCert As cCertification In app.cCertificationList
                            ' Each certification with a categorical eligibility end date is
                            ' recalculated in both calls; unlike the other records it is not
                            ' marked, so the applying call computes it again.
                            If Not appCert.CategoricalEligibilityEndDt.Equals(Nothing) Then

                                Dim newCEED As Nullable(Of DateTimeOffset) = Nothing
                                ' The category marked earlier in this call, if any, decides the
                                ' rule used.
                                Dim CEED As DateTime = CalculateCatEligibleEndDate(_datamodule.BenefitFamily, currPart, appCert, birthdate)

                                If Not CEED.Equals(Nothing) AndAlso Not CEED.Equals(Date.MinValue) Then
                                    ' newCEED is set only when the calculated date differs from
                                    ' the stored one; a MinValue result changes nothing.
                                    If Not CEED.Date = appCert.CategoricalEligibilityEndDt.Date Then
                                        If CEED.Date > Date.Today Then
                                            'We want the appcert.CategoricalEligibilityEndDt < CEED
                                            CEED = CEED.AddMinutes(240)
                                        End If
                                        newCEED = New DateTimeOffset(CEED)
                                    End If
                                End If
                                If Not CEED.Equals(Nothing) AndAlso Not CEED.Equals(Date.MinValue) Then
                                    If makechanges Then
                                        If newCEED.HasValue Then
                                            appCert.CategoricalEligibilityEndDt = newCEED.Value
                                        End If

                                    Else
                                        If newCEED.HasValue Then

                                            returnValue += vbNewLine + "Certification – CEED changed to " + newCEED.Value.Date.ToShortDateString
                                        End If
                                    End If
                                End If
                            End If
                        Next

                    Next

                    ' Preview: breastfeeding records that started on the previous DOB are kept in
                    ' _breastfeedingRecs and listed, and those among them recorded before the new
                    ' DOB are listed for a recorded-date change.
                    If Not makechanges And DateBirthOffSet.HasValue Then

                        Dim startDateOffset = DateBirthOffSet.Value().Date
                        _breastfeedingRecs = currPart.cBreastfeedingList.FindAll(Function(ByVal record As cBreastfeeding) prevDateBirth.GetDateOnly.Equals(record.StartDate))


                        For Each record In _breastfeedingRecs
                            returnValue += vbNewLine + String.Format("Breastfeeding History - Start Date is changed to {0} for the record dated {1}", startDateOffset.ToShortDateString(), record.RecordedDt.Date.ToShortDateString)
                        Next

                        For Each record In _breastfeedingRecs
                            If record.RecordedDtDate < startDateOffset Then
                                returnValue += vbNewLine + String.Format("Breastfeeding History - Recorded Date is changed to {0}", startDateOffset.ToShortDateString())
                            End If
                        Next

                        '14090 updating the startdate based on the age  in days  of the breastfeeding record, compared to old date of birth.
                        '        if the breastfeeding record is deleted, old Date birth  will be zero, In such case,we want to update the date of birth

                        ' Initiate a copy  & update it. While the method is in progress Date Of Birth may change, for every iteration of Bfd,
                        ' we want to update the date based on old DOB, with this object 
                    ElseIf DateBirthOffSet.HasValue Then


                        Dim startDateOffset = DateBirthOffSet.Value().Date

                        ' Applying: each breastfeeding record is re-dated from the new DOB;
                        ' records with Age 0 or kept in the preview start on the DOB, others start
                        ' Age weeks later, so Age 2 gives the DOB plus 14 days.
                        For Each bfd As cBreastfeeding In currPart.cBreastfeedingList
                            'condition to check breastfeeding record with zero days have been deleted.
                            If bfd.Age = 0 OrElse _breastfeedingRecs.Contains(bfd) Then
                                bfd.StartDate = DateBirthOffSet.Value().Date
                            Else
                                bfd.StartDate = DateBirthOffSet.Value().Date.AddDays((bfd.Age * 7).Value)
                            End If
                        Next 'bfd

                        ' Kept records recorded before the new DOB take the DOB as their recorded
                        ' date.
                        For Each record In _breastfeedingRecs
                            If record.RecordedDtDate < startDateOffset Then
                                record.RecordedDt = startDateOffset
                            End If
                        Next
                    End If 'makechanges & DateBirthOffSet.HasValue
                End If
            End If
        End If

        ' After applying, the markers are cleared so a later call cannot reuse them.
        If makechanges Then
            InitialCertMArkedForChange = Nothing
            LastCertMArkedForChange = Nothing
            _CED = Nothing
            newCED = Nothing
            PregRecMArkedForChange = Nothing
            anthroRecMArkedForChange = Nothing
            ParticipantTypeMArkedForChange = String.Empty
        End If
        If Not makechanges AndAlso _
           Not String.IsNullOrEmpty(returnValue) Then
            Dim saveError As cErrorMessage
            saveError = errorService.GetErrorMessage(10608)

            returnValue = returnValue.Insert(0, saveError.PublicErrorDc)
            ' The list is headed by message 10608; Yes returns "True" and keeps the markers for
            ' the applying call, No returns "False" and clears them.
            If MessageBox.Show(returnValue, "Information", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                returnValue = "True"
            Else
                returnValue = "False"
                InitialCertMArkedForChange = Nothing
                LastCertMArkedForChange = Nothing
                _CED = Nothing
                newCED = Nothing
                PregRecMArkedForChange = Nothing
                anthroRecMArkedForChange = Nothing
                ParticipantTypeMArkedForChange = String.Empty
            End If
        End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Categorical eligibility end for a child or infant is the fifth birthday passed through
    ''' cert.GetMonthLastDay once in either cycle: the rolling branch applies it inside the case,
    ''' the calendar branch through the check at the end. Other category codes return MinValue,
    ''' which DOBImpacts treats as no change.
    ''' </summary>
    Public Function CalculateCatEligibleEndDate(ByVal benefitFamily As cBenefitFamily, _
                                          ByVal part As cParticipant, _
                                          ByVal cert As cCertification, _
                                          ByVal BirthDt As DateTime) As DateTime
        Dim newCEED As DateTime = Nothing
        Dim newParticipantType As String = String.Empty
        ' Set CEED to the end of calendar month.
        If Not String.IsNullOrEmpty(ParticipantTypeMArkedForChange) Then
            newParticipantType = ParticipantTypeMArkedForChange
        Else
            newParticipantType = part.CurrentParticipantTypeCd.Trim
        End If
        Select Case True
            Case newParticipantType.Equals("C")

                If CalendarCycle Then    'calendar
                    newCEED = BirthDt.Date.AddYears(5)

                Else
                    newCEED = cert.GetMonthLastDay(BirthDt.Date.AddYears(5))
                End If

            Case newParticipantType.Equals("I")
                If CalendarCycle Then   'calendar
                    newCEED = BirthDt.Date.AddYears(5)
                Else
                    newCEED = cert.GetMonthLastDay(BirthDt.Date.AddYears(5))

                End If
        End Select
        ' Applied only in the calendar cycle and only when a date was produced.
        If Not newCEED.Equals(Date.MinValue) AndAlso _
           CalendarCycle Then

            newCEED = cert.GetMonthLastDay(newCEED)
        End If
        Return newCEED

    End Function

    ''' <summary>
    ''' Staff ID of the logged-in user, fetched from the login service on each read; used for new
    ''' category records.
    ''' </summary>
    Public ReadOnly Property GetStaffPersonId() As Guid
        Get
            Dim loginSrv As ILoginService = WorkItem.Services.Get(Of ILoginService)()
            Return loginSrv.GetStfpID()
        End Get

    End Property
    ''' <summary>
    ''' True only for a non-null participant with a current application of VOC type.
    ''' </summary>
    Private Function isVOC(ByVal part As cParticipant) As Boolean

        If part Is Nothing Then
            Return (False)
        End If

        If part.CurrentApplication Is Nothing Then
            Return (False)
        End If

        If Not part.IsVOCApplicationType Then
            Return (False)
        End If

        Return (True)
    End Function


    Public ReadOnly Property CalendarCycle() As Boolean
        Get
            Return _calendarCycle
        End Get

    End Property

    ''' <summary>
    ''' Child certification length in months from the system parameter, or 0 when missing; read on
    ''' each access.
    ''' </summary>
    Public ReadOnly Property ChildCertificationMonths() As Integer
        Get
            Dim childCertMonths As Integer
            Dim par As cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.Certify.ChildCertificationMonths")

            If Not par Is Nothing Then
                If (par.IntegerValue.HasValue) Then
                    childCertMonths = par.IntegerValue.Value
                End If
            End If
            Return (childCertMonths)

        End Get
    End Property

    ''' <summary>
    ''' Calendar cycle is on when the FoodIssuanceCycle value is blank or anything other than
    ''' rolling, compared ignoring case, so Rolling gives False; with no parameter the previous
    ''' value, initially False, is kept.
    ''' </summary>
    Private Sub SetCalendarCycle()
        Dim par As cSystemParameter = _systemParmService.GetSystemParameter("FI.FoodIssuanceCycle")

        If Not par Is Nothing Then
            _calendarCycle = String.IsNullOrEmpty(par.CharacterValue.Trim) OrElse _
                             String.Compare(par.CharacterValue.Trim, "rolling", True) <> 0
        End If

    End Sub
    ''' <summary>
    ''' DateSerial with day 0 of the following month gives the last day of the given month, and a
    ''' month of 13 rolls into the next year, so any December date yields December 31.
    ''' </summary>
    Private Function MonthLastDay(ByVal dCurrDate As DateTime)
        MonthLastDay = DateSerial(Year(dCurrDate), Month(dCurrDate) + 1, 0)

    End Function
    ''' <summary>
    ''' Recalculates a certification end date for a new DOB. The benefit begin date is the later of
    ''' the certification start and the DOB; VOC certifications take the application's VOC end date,
    ''' infants and children follow the age rules below, pre-certified participants are capped at 30
    ''' days, and in the calendar cycle the result goes through cert.GetMonthLastDay. MinValue means
    ''' no date was produced.
    ''' </summary>
    Public Function CalculateEndDate(ByVal benefitFamily As cBenefitFamily, _
                                     ByVal part As cParticipant, _
                                     ByVal cert As cCertification, _
                                     ByVal useCertStartDate As Boolean, _
                                     ByVal currBirthDt As DateTime) As DateTime
        Dim createDatePickup As Boolean = True
        Dim newEndDt As DateTime = Nothing

        Dim newBenBegDt As DateTimeOffset
        If Not cert Is Nothing AndAlso _
        Not cert.StartDtToUse.Equals(Nothing) AndAlso _
           Not cert.StartDtToUse.Date.Equals(Date.MinValue) Then

            ' When the certification started before the new DOB, benefits are counted from the DOB
            ' instead.
            newBenBegDt = IIf(cert.StartDtToUse.Date < currBirthDt.Date, New DateTimeOffset(currBirthDt.Date), New DateTimeOffset(cert.StartDtToUse.Date))
        End If
        Dim newParticipantType As String = String.Empty
        ' A category marked by DOBImpacts overrides the current one, so an infant turning into a
        ' child is calculated with child rules.
        If Not String.IsNullOrEmpty(ParticipantTypeMArkedForChange) Then
            newParticipantType = ParticipantTypeMArkedForChange
        Else
            newParticipantType = part.CurrentParticipantTypeCd.Trim
        End If
        Select Case True
            ' Select Case True takes the first true case, so a VOC certification uses the VOC end
            ' date whatever the category.
            Case cert.IsVOC
                If Not part Is Nothing AndAlso Not cert Is Nothing Then
                    Dim appHash As New Hashtable
                    appHash.Add("ID", cert.App_ID)
                    Dim thisApp As cApplication = part.cApplicationList.FindFirstInTheList(appHash)

                    If Not thisApp Is Nothing Then
                        newEndDt = thisApp.VOCLastCertEndDt.Value.DateTime
                    End If
                End If

            Case newParticipantType.Equals("I")

                Dim thisAgeInMonths As Integer = 0
                If useCertStartDate Then
                    ' Age is measured at the benefit begin date when useCertStartDate is set,
                    ' which is how DOBImpacts calls it; otherwise the participant's current age is
                    ' used.
                    thisAgeInMonths = part.CalculateAgeInMonths(currBirthDt, newBenBegDt.DateTime)
                Else
                    thisAgeInMonths = part.AgeInMonths

                End If

                'Check if age is less than 7 months
                If thisAgeInMonths < 7 Then
                    ' Infants under 7 months are certified up to their first birthday.
                    newEndDt = currBirthDt.AddYears(1)
                Else
                    ' Older infants get 6 months: the calendar cycle adds 5 months and leaves the
                    ' month end to the final step, the rolling cycle adds 6 months less a day, so
                    ' a start on the 15th ends on the 14th six months later.
                    Select Case CalendarCycle
                        Case True
                            ' setting the CEED based on child certification months and subtracting 1 month only to satisfy the test case
                            If newParticipantType.Equals("C") Then
                                newEndDt = newBenBegDt.DateTime.AddMonths(ChildCertificationMonths - 1)
                            Else
                                newEndDt = newBenBegDt.DateTime.AddMonths(5)
                            End If
                        Case Else
                            If newParticipantType.Equals("C") Then
                                newEndDt = newBenBegDt.DateTime.AddMonths(ChildCertificationMonths)
                            Else
                                newEndDt = newBenBegDt.DateTime.AddMonths(6)
                            End If
                            If Not newEndDt.Equals(Nothing) Then
                                newEndDt = newEndDt.AddDays(-1)
                            End If

                    End Select
                End If

            Case newParticipantType.Equals("C")
                Dim thisMemberAgeInMonths As Integer = 0
                If useCertStartDate Then
                    thisMemberAgeInMonths = part.CalculateAgeInMonths(currBirthDt, newBenBegDt.DateTime)
                Else
                    thisMemberAgeInMonths = part.AgeInMonths
                End If
                ' todAge is the fifth birthday, the cap for older children.
                Dim todAge As DateTime = currBirthDt.AddYears(5)

                Select Case CalendarCycle
                    Case True
                        If ChildCertificationMonths = 6 Then
                            ' With 6-month child certifications, children up to 54 months (47 + 7)
                            ' at the begin date get 6 months; older ones run to the fifth
                            ' birthday. Rolling ends the 6 months a day early and caps at the last
                            ' day of the fifth-birthday month.
                            If thisMemberAgeInMonths <= 47 + 7 Then
                                newEndDt = newBenBegDt.DateTime.AddMonths(5)
                            Else
                                newEndDt = todAge
                            End If
                        Else
                            ' With any other setting the cut-off is 47 months and the period is 12
                            ' months (11 plus the month end in the calendar cycle).
                            If thisMemberAgeInMonths <= 47 Then
                                newEndDt = newBenBegDt.DateTime.AddMonths(11)
                            Else
                                newEndDt = todAge
                            End If
                        End If
                    Case Else
                        If ChildCertificationMonths = 6 Then
                            If thisMemberAgeInMonths <= 47 + 7 Then
                                newEndDt = newBenBegDt.DateTime.AddMonths(6)
                                newEndDt = newEndDt.AddDays(-1)
                            Else
                                newEndDt = MonthLastDay(todAge)
                            End If
                        Else
                            If thisMemberAgeInMonths <= 47 Then
                                newEndDt = newBenBegDt.DateTime.AddMonths(12)
                                newEndDt = newEndDt.AddDays(-1)
                            Else
                                newEndDt = MonthLastDay(todAge)
                            End If
                        End If
                End Select

        End Select
        'If the participant was classified as pre-certified at time of application
        'then two additional months of benefits are provided
        If isPreCertified(part) Then
            ' Pre-certified participants: if 30 days after the begin date does not pass the
            ' computed end, the end is pulled back to that day, or to its month end in the
            ' calendar cycle.
            Dim chkDt As DateTimeOffset = newBenBegDt.AddDays(30)
            If chkDt.Date <= newEndDt.Date Then
                If CalendarCycle Then
                    newEndDt = MonthLastDay(newBenBegDt.DateTime.AddDays(30))
                Else
                    newEndDt = newBenBegDt.DateTime.AddDays(30)
                End If

            End If
        End If


        ' Calendar results are moved through cert.GetMonthLastDay; a MinValue result is left as it
        ' is.
        If Not newEndDt.Equals(Date.MinValue) AndAlso _
           CalendarCycle AndAlso _
           Not cert Is Nothing Then

            newEndDt = cert.GetMonthLastDay(newEndDt)

        End If
        Return newEndDt

    End Function

    ''' <summary>
    ''' True only for a non-null participant whose current application is of pre-certified type.
    ''' </summary>
    Private Function isPreCertified(ByVal part As cParticipant) As Boolean

        If part Is Nothing Then
            Return (False)
        End If

        If part.CurrentApplication Is Nothing Then
            Return (False)
        End If

        If Not part.IsPreCertifiedApplicationType Then
            Return (False)
        End If

        Return (True)

    End Function
    ' This function returns the full current initial application certification record for the valid application record.


    Public Function InitialApplicationCertification(ByVal currPart As cParticipant) As cCertification

        ' Takes the application with the earliest ApplicationDt and returns its certification with
        ' the earliest StartDt; if that oldest application has no certification, Nothing is
        ' returned without looking at later applications.
        Dim initialApplication As cApplication = Nothing
        Dim initialCertificationRec As cCertification = Nothing


        If Not currPart Is Nothing AndAlso currPart.cApplicationList.Count > 0 Then
            'Get the Oldest Application record that has a certification record
            initialApplication = currPart.cApplicationList.OrderBy(Function(thisApp As cApplication) thisApp.ApplicationDt).FirstOrDefault
            If Not initialApplication Is Nothing AndAlso initialApplication.cCertificationList.Count > 0 Then

                initialCertificationRec = initialApplication.cCertificationList.OrderBy(Function(thisCert As cCertification) thisCert.StartDt).FirstOrDefault

            End If
        End If
        Return initialCertificationRec

    End Function


    Public Function LatestApplicationCertification(ByVal currPart As cParticipant) As cCertification
        Dim latestCertificationRec As cCertification = Nothing

        If Not currPart Is Nothing Then
            ' Walks applications newest first and stops at the first one holding any
            ' certification, returning that application's certification with the latest StartDt;
            ' Nothing when no application has one.
            For Each item As cApplication In currPart.cApplicationList.OrderByDescending(Function(thisApp As cApplication) thisApp.ApplicationDt)
                ' look for the next certification record

                If Not item Is Nothing Then
                    For Each cert As cCertification In item.cCertificationList.OrderByDescending(Function(thisCert As cCertification) thisCert.StartDt)
                        latestCertificationRec = cert
                        Exit For
                    Next
                    If Not latestCertificationRec Is Nothing Then
                        ' have found the latest application certification record so
                        ' we exit
                        Exit For
                    End If
                End If
            Next
        End If
        Return latestCertificationRec

    End Function

End Class
