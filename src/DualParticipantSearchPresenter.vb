' Drives a modal dual-participant search popup for the current family member. OnViewReady stops
' the workspace from closing and, if the member has no participant yet, seeds one at index 0 with
' its benefit restriction and income-family link. GetSearchResults sends the search to the clinic
' proxy, translates the result to client entities, checks it through Validate and stamps each row
' with the display-name setting. ParticpantCategoryPopUp or ExistingMemberCategoryPopUp ends the
' popup by allowing close again, recording the next wizard step and disposing view and presenter.
' Those two methods use the workspace captured in OnViewReady, so they depend on it having run
' first.
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.Infrastructure.Library.UI

Public Class DualParticipantSearchPresenter
    Inherits Presenter(Of IDualParticipantSearch)

    Private _strErrorMsg As New Text.StringBuilder

#Region " Private Member Variables "
    Private _errorService As ErrorMessageController.Interface.Services.IErrorMessageService
    Private _datamodule As ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService
    Private _clinicService As ClinicProxyService.IClinicProxyService
    Private _familyMember As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember
    Private _codeService As CodeController.Interface.Services.ICodeService
    Private _translator As Infrastructure.Interface.Services.IEntityTranslatorService
    Private _systemParmService As SystemParameterController.Interface.Services.ISystemParameterService
    ''' <summary>
    ''' Assigned only in OnViewReady; both popup-exit methods dereference it to re-enable closing.
    ''' </summary>
    Dim _myWorkSpace As WindowWorkspace
    ''' <summary>
    ''' Nothing means the SOGI parameter has not been read yet; after the first read the value is
    ''' cached for the presenter's lifetime.
    ''' </summary>
    Private _sogiEnabled As Boolean?
#End Region

#Region " Events "

    <Microsoft.Practices.CompositeUI.EventBroker.EventPublication("ShowMessages", Microsoft.Practices.CompositeUI.EventBroker.PublicationScope.Global)> _
    Public Event SendMessages As EventHandler(Of Infrastructure.Interface.EventArgs(Of Infrastructure.Interface.BusinessEntities.ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)))

    ''' <summary>
    ''' The event broker matches on this exact topic string, spelling included, so subscribers must
    ''' use "Particpant Category" as written.
    ''' </summary>
    <Microsoft.Practices.CompositeUI.EventBroker.EventPublication("Particpant Category", _
    Microsoft.Practices.CompositeUI.EventBroker.PublicationScope.Global)> _
    Public Event LoadParticipantCategoryPopUp As EventHandler(Of EventArgs)

    <Microsoft.Practices.CompositeUI.EventBroker.EventPublication("ExistingMemberPopUp", _
                                                  Microsoft.Practices.CompositeUI.EventBroker.PublicationScope.Global)> _
    Public Event LoadMemberCategoryPopUp As EventHandler(Of Infrastructure.Interface.EventArgs(Of Boolean))
#End Region


#Region " Construction "

    ''' <summary>
    ''' The constructor receives the data module, code and translator services by injection, while
    ''' the system parameter and clinic proxy services arrive later through the injected setters
    ''' below.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal dataModule As ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService, _
                    <ServiceDependency()> ByVal codeService As CodeController.Interface.Services.ICodeService, _
                    <ServiceDependency()> ByVal translator As Infrastructure.Interface.Services.IEntityTranslatorService)
        MyBase.New()
        _datamodule = dataModule
        _codeService = codeService
        _translator = translator
    End Sub

    ReadOnly Property Data() As ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamily
        Get
            Return _datamodule.BenefitFamily
        End Get
    End Property

    <Microsoft.Practices.CompositeUI.ServiceDependency()> _
     Public WriteOnly Property SystemParmService() As SystemParameterController.Interface.Services.ISystemParameterService
        Set(ByVal value As SystemParameterController.Interface.Services.ISystemParameterService)
            _systemParmService = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the raw character value of the parameter and looks it up again on every access,
    ''' which GetSearchResults does once per row.
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            Return _systemParmService.GetSystemParameter("ClinicServices.DisplayFirstNameFirst").CharacterValue
        End Get
    End Property

    Public ReadOnly Property EndorserLabel() As String
        Get
            Return _systemParmService.GetSystemParameter("ClinicServices.HeadofHouseholdLabelToUse").CharacterValue
        End Get
    End Property

    ''' <summary>
    ''' True only when the parameter's character value matches "YES" by IsEqual; it drives the sex
    ''' default in OnViewReady and two branches in Validate.
    ''' </summary>
    Public ReadOnly Property SOGIEnabled() As Boolean
        Get
            If Not _sogiEnabled.HasValue Then
                Dim parm As SystemParameterController.Interface.BusinessEntities.cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.SOGI")
                _sogiEnabled = parm.CharacterValue.IsEqual("YES")
            End If

            Return _sogiEnabled.Value
        End Get
    End Property



    <Microsoft.Practices.CompositeUI.ServiceDependency()> _
    Public WriteOnly Property ClinicService() As ClinicProxyService.IClinicProxyService
        Set(ByVal value As ClinicProxyService.IClinicProxyService)
            _clinicService = value
        End Set
    End Property

#End Region

#Region " Presenter Overrides "

    Public Overrides Sub OnViewReady()

        'Re-Implementing viewready to set the can close property of the work space as false ,
        'so that the user cant close the screen inbetween

        _myWorkSpace = CType(WorkItem.Workspaces("ModalWindows"), WindowWorkspace)
        _myWorkSpace.CanClose = False

        ' Seeding happens only when the member has no participants, so reopening the popup for a
        ' member that already has one leaves that participant untouched.
        If FamilyMember.cParticipantList.Count = 0 Then
            ' The new participant sits at index 0, which Validate, the sex default below and
            ' ExistingMemberCategoryPopUp all rely on.
            FamilyMember.cParticipantList.Add(New ClinicServicesDataModule.Interface.BusinessEntities.cParticipant(True, _datamodule.CurrentFamilyMember))

            FamilyMember.cParticipantList(0).cParticipantBenefitRestrictionList.Add(New ClinicServicesDataModule.Interface.BusinessEntities.cParticipantBenefitRestriction(FamilyMember.cParticipantList(0).ID, True))
            Dim searchHash As New Hashtable
            ' The lookup key is the endorser's first-name-first full name cut to 40 characters, so
            ' a 45-character name is searched by its first 40; the same key becomes the
            ' description of any income family created below, which keeps later lookups matching.
            If _datamodule.BenefitFamily.Endorser.FullNameFirstNameFirst.Length > 40 Then
                searchHash.Add("Description", _datamodule.BenefitFamily.Endorser.FullNameFirstNameFirst.Substring(0, 40))
            Else
                searchHash.Add("Description", _datamodule.BenefitFamily.Endorser.FullNameFirstNameFirst)
            End If
            Dim incomefamily As ClinicServicesDataModule.Interface.BusinessEntities.cIncomeFamily = _datamodule.BenefitFamily.cIncomeFamilyList.FindFirstInTheList(searchHash)
            ' An income family is added only when none has the endorser's description.
            If incomefamily Is Nothing Then
                Dim inc_family As New ClinicServicesDataModule.Interface.BusinessEntities.cIncomeFamily(_datamodule.BenefitFamily.ID)
                ' The new income family takes the name it was looked up by as its description
                ' and the endorser's FFMemberID as its economic unit number.
                inc_family.Description = CStr(searchHash("Description"))
                inc_family.EconomicUnitNr = _datamodule.BenefitFamily.Endorser.FFMemberID
                ' The saved effective date and the date-only copy are taken from this same instant
                ' so all three agree.
                inc_family.EffectiveDt = DateTimeOffset.Now
                inc_family.EffectiveDtAsSaved = inc_family.EffectiveDt
                inc_family.EffectiveDtDate = inc_family.EffectiveDt.Date
                inc_family.InsertDt = Date.UtcNow
                Data.cIncomeFamilyList.Add(inc_family)
            End If

            Dim partincfamily As New ClinicServicesDataModule.Interface.BusinessEntities.cParticipantIncFamily
            partincfamily.ID = Guid.NewGuid
            partincfamily.InsertDt = Date.UtcNow
            ' The link takes its ID from BenefitFamily.CurrentEndorserIncomeFamily rather than
            ' from the incomefamily variable looked up above.
            partincfamily.IncF_ID = _datamodule.BenefitFamily.CurrentEndorserIncomeFamily.ID
            partincfamily.Part_ID = FamilyMember.cParticipantList(0).ID
            FamilyMember.cParticipantList(0).cParticipantIncFamilyList.Add(partincfamily)
            ' Initialization runs after the restriction and income-family link are attached to the
            ' participant.
            _datamodule.InitializeParticipant(FamilyMember.cParticipantList(0), FamilyMember)
        End If


        ' This default runs on every view-ready, not only after seeding: with SOGI off, a parent
        ' or guardian's first participant is set to the "F" code.
        If Not SOGIEnabled Then
            If _datamodule.CurrentFamilyMember.ParentGuardianIn Then
                _datamodule.CurrentFamilyMember.cParticipantList(0).SexCd = "F".AssignCode()
            End If
        End If

        ' The base call comes last so the view sees the prepared participant data.
        MyBase.OnViewReady()

    End Sub

    ''' <summary>
    ''' Returns the FFMemberID of the first member flagged as parent or guardian; if none is
    ''' flagged, the loop ends without a Return and the function yields the Integer default of 0.
    ''' </summary>
    Private Function EndorserFFFamilyId() As Integer

        For Each member As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _datamodule.BenefitFamily.cFamilyMemberList
            If member.ParentGuardianIn Then
                Return member.FFMemberID
            End If
        Next

    End Function

#End Region

#Region "Notification from Participant Category"

    ''' <summary>
    ''' Acts as the ceiling in Validate: a result count equal to or above this value raises message
    ''' 9029.
    ''' </summary>
    ReadOnly Property SearchResult() As Integer
        Get
            Return _systemParmService.GetSystemParameter("ClinicServices.MaxSearchResults").IntegerValue.Value
        End Get
    End Property

    'Notify the View to inform the change
    Public Sub ParticpantCategoryPopUp()
        ' Closing was blocked in OnViewReady, so it is re-enabled before the view is closed.
        _myWorkSpace.CanClose = True
        ' The wizard flow result tells the participant-building service that the next step is
        ' category assignment.
        Me.WorkItem.Services.Get(Of PopUpModule.Services.IBuildParticipantService)(True).ParticipantWizardFlowActionResult = BusinessEntities.ParticipantWizrdFlowAction.AssignCategory
        OnCloseView()
    End Sub

    Public Sub ExistingMemberCategoryPopUp()
        _myWorkSpace.CanClose = True
        'If the dual participant search is invoked from the new member category then remove the add participant from the family member
        If _datamodule.CurrentFamilyMember.cParticipantList(0).isNew Then
            _datamodule.CurrentFamilyMember.cParticipantList.Remove(_datamodule.CurrentFamilyMember.cParticipantList(0))
        End If
        Me.WorkItem.Services.Get(Of PopUpModule.Services.IBuildParticipantService)(True).ParticipantWizardFlowActionResult = BusinessEntities.ParticipantWizrdFlowAction.BackToMemberProxy
        OnCloseView()
    End Sub

    ReadOnly Property FamilyMember() As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember
        Get
            Return _datamodule.CurrentFamilyMember
        End Get
    End Property

    Public ReadOnly Property SexCodes() As CodeController.Interface.BusinessEntities.cCodeType
        Get
            Return _codeService.GetCodeList(CodeController.Interface.Services.enumCodeTypeKey.Sex, True)
        End Get
    End Property

    Public ReadOnly Property ActiveSexCodes() As CodeController.Interface.BusinessEntities.cCodeType
        Get
            Return _codeService.GetCodeList(CodeController.Interface.Services.enumCodeTypeKey.Sex, True, True)
        End Get
    End Property

#End Region

#Region " Data Access "

    ''' <summary>
    ''' The first and last names and their wildcard flags are passed straight to the proxy;
    ''' validation only writes to the status bar, so the translated result is returned even when a
    ''' rule fails.
    ''' </summary>
    Public Function GetSearchResults(ByVal firstName As String, ByVal firstWild As Boolean, ByVal lastName As String, ByVal lastWild As Boolean, ByVal sex As String, ByVal dateOfBirth As Date?) As ClinicServicesDataModule.Interface.BusinessEntities.cDualParticipantSearchDatasetEntity
        Dim svcDataSet As TALMEBEX.Services.ClinicServices.BusinessObjects.DualParticipantSearchDatasetEntity = _clinicService.DualParticipantSearch(firstName, firstWild, lastName, lastWild, sex, dateOfBirth)
        Dim serviceDataSet As ClinicServicesDataModule.Interface.BusinessEntities.cDualParticipantSearchDatasetEntity = _translator.Translate(Of ClinicServicesDataModule.Interface.BusinessEntities.cDualParticipantSearchDatasetEntity)(svcDataSet)

        Validate(False, serviceDataSet.cDualParticipantSearchList.Count)

        For Each dpSearch As ClinicServicesDataModule.Interface.BusinessEntities.cDualParticipantSearch In serviceDataSet.cDualParticipantSearchList
            ' Every row gets the current DisplayName parameter value.
            dpSearch.DisplayName = DisplayName
        Next

        Return serviceDataSet
    End Function
#End Region

#Region " Validation "

    ''' <summary>
    ''' The status bar is cleared first, then Select Case True tests each case in order and stops at
    ''' the first true one, so at most one message is shown; with ignoreCount True the two count
    ''' rules are skipped.
    ''' </summary>
    Public Sub Validate(ByVal ignoreCount As Boolean, ByVal count As Integer)
        Dim errMsg As String = String.Empty
        Dim errorService As ErrorMessageController.Interface.Services.IErrorMessageService = Me.WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)()
        Dim errorMessages As New Infrastructure.Interface.BusinessEntities.ClientList(Of ErrorMessageController.Interface.BusinessEntities.cErrorMessage)
        Dim errorMsg As ErrorMessageController.Interface.BusinessEntities.cErrorMessage


        View.SetStatusBarError("", True)

        Select Case True
            ' A blank or missing sex code on the first participant takes priority over every other
            ' rule.
            Case String.IsNullOrWhiteSpace(FamilyMember.cParticipantList(0).SexCd)
                'Get error message if validation fails
                errorMsg = errorService.GetErrorMessage(9001)
                errorMsg.PublicErrorDc = String.Format(errorMsg.PublicErrorDc, "Sex")
                errMsg = errorMsg.PublicErrorDc
                View.SetStatusBarError(errorMsg.PublicErrorCd.ToString() & " " & errMsg, True)
                Return
            ' For example, with a maximum of 50, a count of 50 or more gives message 9029; this is
            ' tested before the zero-count case, so a maximum of 0 or less would make 9029 fire
            ' for empty results as well.
            Case Not ignoreCount AndAlso Not (count < SearchResult)
                errorMsg = errorService.GetErrorMessage(9029)
                View.SetStatusBarError(errorMsg.PublicErrorCd.ToString() & " " & errorMsg.PublicErrorDc, False)
                Return
            Case Not ignoreCount AndAlso (count = 0)
                errorMsg = errorService.GetErrorMessage(9032)
                View.SetStatusBarError(errorMsg.PublicErrorCd.ToString() & " " & errorMsg.PublicErrorDc, False)
                Return
            ' With SOGI off, a male participant whose member is aged 5 years or more gets message
            ' 9008, formatted with "Male Participant Age" and "5".
            Case Not SOGIEnabled AndAlso FamilyMember.cParticipantList(0).SexCd.IsEqual("M") AndAlso Not FamilyMember.AgeInYears < 5
                errorMsg = errorService.GetErrorMessage(9008)
                errorMsg.PublicErrorDc = String.Format(errorMsg.PublicErrorDc, "Male Participant Age", "5")
                View.SetStatusBarError(errorMsg.PublicErrorCd.ToString() & " " & errorMsg.PublicErrorDc, False)
                Return
            ' With SOGI on and sex "O", message 9033 appears only when a birth date is present and
            ' its fifth anniversary is today or later; a child whose fifth birthday is today still
            ' gets it, and one whose birthday passed yesterday does not.
            Case SOGIEnabled AndAlso FamilyMember.cParticipantList(0).SexCd.IsEqual("O")
                Dim dateOnly As Date? = FamilyMember.BirthDt.GetDateOnly()
                If dateOnly.HasValue Then
                    If dateOnly.Value.AddYears(5) >= DateTime.Now.Date Then
                        errorMsg = errorService.GetErrorMessage(9033)
                        errorMsg.PublicErrorDc = String.Format(errorMsg.PublicErrorDc, "Sex")
                        errMsg = errorMsg.PublicErrorDc
                        View.SetStatusBarError(errorMsg.PublicErrorCd.ToString() & " " & errMsg, True)
                    End If
                End If
        End Select


    End Sub

#End Region

#Region " Close  the popup "

    ''' <summary>
    ''' The view is closed, then disposed when it implements IDisposable, and then this presenter
    ''' disposes itself, so nothing should touch the presenter after this call.
    ''' </summary>
    Public Sub OnCloseView()
        CloseView()
        If TypeOf View Is IDisposable Then
            CType(View, IDisposable).Dispose()
        End If

        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Its argument is ignored; it only routes to OnCloseView.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of Boolean))
        OnCloseView()
    End Sub
#End Region
#Region "Event to show the popup state wide sketch screen"


    <Microsoft.Practices.CompositeUI.EventBroker.EventPublication("StateWideSketchPopUp", Microsoft.Practices.CompositeUI.EventBroker.PublicationScope.Global)> _
  Public Event StateWideSketchPopUp As EventHandler(Of Infrastructure.Interface.EventArgs(Of Integer, Boolean))

    ''' <summary>
    ''' Packs the family ID and walk-in-transfer flag into one EventArgs and publishes them globally
    ''' under the "StateWideSketchPopUp" topic.
    ''' </summary>
    Public Sub RaiseEventPopUp(ByVal familyid As Integer, ByVal Showwalkintransfer As Boolean)

        RaiseEvent StateWideSketchPopUp(Me, New Infrastructure.Interface.EventArgs(Of Integer, Boolean)(familyid, Showwalkintransfer))
    End Sub
#End Region
End Class
