' Backs the participant enrollment view with the current benefit family and family member from the
' clinic services data module, plus code lists and system-parameter settings for the screen. The
' data it edits is always the first participant of the current family member. UpdateFoster and
' updateRaces rewrite that participant's links, lists and deleted-lists and then call Validate.
' Validate reports the first rule that fails on the view's status bar and locks or unlocks closing
' of the modal workspace. OnViewReady must run before Validate or the close methods, because it
' stores that workspace. The SOGI and MENA flags are read from system parameters once and then
' cached.
Imports System.Text
Imports System.Windows.Forms


Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services

Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services

Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services

Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Imports TALMEBEX.Infrastructure.Interface.WICExtensions

Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.EventBroker

Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities

Imports TALMEBEX.PopUpModule.Services
Imports TALMEBEX.PopUpModule.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services

Imports Microsoft.Practices.EnterpriseLibrary

''' <summary>
''' Nearly every member reads or edits FamilyMember.cParticipantList(0), so the current family
''' member must have at least one participant before any of them is called.
''' </summary>
Public Class EnrollmentPresenter : Inherits Infrastructure.Interface.Presenter(Of IEnrollment)

    Private _strErrorMsg As New System.Text.StringBuilder
    Private _errorService As IErrorMessageService
    Private _datamodule As IClinicServicesDataModuleService
    Private _codeService As ICodeService
    Private _systemParmService As ISystemParameterService
    ''' <summary>
    ''' When True, Validate runs none of its checks and leaves the workspace free to close.
    ''' </summary>
    Private _viewlevel As Boolean = False

    ''' <summary>
    ''' Set in OnViewReady and used by Validate, CancelAndClose and OnCloseView to lock and unlock
    ''' closing, so those need OnViewReady to have run first.
    ''' </summary>
    Private _myWorkSpace As WindowWorkspace
    Private _loginService As ILoginService

    Private _benefitFamilyDatasetEntity As cBenefitFamilyDatasetEntity
    ''' <summary>
    ''' Nothing means the parameter has not been read yet. After the first read the value is kept
    ''' for the life of this presenter, so later changes to the parameter are not seen here.
    ''' </summary>
    Private _sogiEnabled As Boolean? = Nothing
    Private _menaIn As Boolean? = Nothing
    <EventPublication("Application", PublicationScope.Global)> Public Event LoadApplication As EventHandler(Of EventArgs)
    <EventPublication("ExistingMemberPopUp", PublicationScope.Global)> Public Event LoadMemberPopUp As EventHandler(Of EventArgs)
    ''' <summary>
    ''' LoadWICStatusHistory raises this event. Its scope is global, so any subscriber to the
    ''' WICStatusHistory topic anywhere in the application receives it.
    ''' </summary>
    <EventPublication("WICStatusHistory", PublicationScope.Global)> Public Event LoadStatusHistoryPopUp As EventHandler(Of EventArgs)

    ''' <summary>
    ''' CompositeUI injects these two services through the constructor. The system parameter and
    ''' login services arrive later through the write-only properties below.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal dataModule As IClinicServicesDataModuleService _
                   , <ServiceDependency()> ByVal codeService As ICodeService)
        _datamodule = dataModule
        _codeService = codeService
    End Sub

    ''' <summary>
    ''' The parameter-based properties (PrecertMaxDays, SOGIEnabled, MENAIn and the household size
    ''' bounds) all read through this service.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property SystemParmService() As ISystemParameterService
        Set(ByVal value As ISystemParameterService)
            _systemParmService = value
        End Set
    End Property

    ''' <summary>
    ''' Only GetUserId reads this service. It stamps the staff ID on removal records.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property LoginService() As ILoginService
        Set(ByVal value As ILoginService)
            _loginService = value
        End Set
    End Property

    Public Overrides Sub OnViewReady()
        ' The workspace registered as ModalWindows must be a WindowWorkspace, or this cast throws.
        _myWorkSpace = CType(WorkItem.Workspaces("ModalWindows"), WindowWorkspace)
        ' Closing is blocked from the start. Only a Validate call with no error, CancelAndClose or
        ' OnCloseView sets it back to True.
        _myWorkSpace.CanClose = False
        MyBase.OnViewReady()
        ' A WorkItem state entry keyed by the Boolean True, when present, becomes ViewLevel. When
        ' it is absent, ViewLevel stays False and all validation runs.
        If Not WorkItem.State(True) Is Nothing Then
            ViewLevel = WorkItem.State(True)
        End If
    End Sub
    Public Property ViewLevel() As Boolean
        Get
            Return _viewlevel
        End Get
        Set(ByVal value As Boolean)
            _viewlevel = value
        End Set
    End Property
    ''' <summary>
    ''' Not cached. Each read returns whatever family the data module holds at that moment.
    ''' </summary>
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
    ''' <summary>
    ''' Every code-list property calls the code service on each read. The Active variants pass one
    ''' extra True to the same call.
    ''' </summary>
    Public ReadOnly Property SexCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(enumCodeTypeKey.Sex, True)
        End Get
    End Property
    Public ReadOnly Property ActiveSexCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(enumCodeTypeKey.Sex, True, True)
        End Get
    End Property
    ''' <summary>
    ''' The orientation and yes/no code types are passed as plain numbers rather than as
    ''' enumCodeTypeKey members.
    ''' </summary>
    Public ReadOnly Property OrientationCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(203, True)
        End Get
    End Property
    Public ReadOnly Property ActiveOrientationCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(203, True, True)
        End Get
    End Property
    Public ReadOnly Property YesNoCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(156, True)
        End Get
    End Property
    Public ReadOnly Property MothersNames() As Infrastructure.Interface.BusinessEntities.ClientList(Of ClinicServicesDataModule.Interface.BusinessEntities.Custom.ParticipantMother)
        Get
            ' The list is rebuilt on every read. It starts with a blank entry whose ID is left
            ' unset, then a fixed-ID entry, then one entry per qualifying participant. For
            ' example, a family with one pregnant participant and one infant yields three entries.
            Dim retList As New Infrastructure.Interface.BusinessEntities.ClientList(Of ClinicServicesDataModule.Interface.BusinessEntities.Custom.ParticipantMother)
            Dim retMother As New Custom.ParticipantMother
            retMother.MothersName = String.Empty
            retList.Add(retMother)
            retMother = New Custom.ParticipantMother
            ' This constant ID is the same on every read, so a stored MomPart_ID can point to this
            ' choice.
            retMother.ID = New System.Guid("00000000-0000-0000-0000-000000000001")
            retMother.MothersName = "Mother Not on WIC"
            retList.Add(retMother)
            ' Every family member is scanned, not only the current one. A participant is listed if
            ' any of the three pregnancy or breastfeeding flags is set.
            For Each member As cFamilyMember In Data.cFamilyMemberList
                For Each participant As cParticipant In member.cParticipantList
                    If participant.IsPregnant OrElse participant.IsNotBreastfeeding OrElse participant.IsBreastfeeding Then
                        retMother = New Custom.ParticipantMother
                        retMother.ID = participant.ID
                        retMother.MothersName = participant.FullNameFirstNameFirst
                        retList.Add(retMother)
                    End If
                Next
            Next
            Return retList
        End Get
    End Property


    Public ReadOnly Property PrecertMaxDays() As Integer
        Get
            ' Read fresh on every access, unlike the SOGI and MENA flags, which are cached.
            Return _systemParmService.GetSystemParameter("ClinicServices.MaxAgeDaysInfantPrecert").IntegerValue.Value
        End Get
    End Property

    Public ReadOnly Property SOGIEnabled() As Boolean
        Get
            ' The first read queries the parameter and stores whether its character value equals
            ' YES. Later reads return the stored value without asking the service again.
            If _sogiEnabled Is Nothing Then
                Dim param As cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.SOGI")
                _sogiEnabled = param.CharacterValue.IsEqual("YES")
            End If
            Return _sogiEnabled.Value
        End Get
    End Property

    Public ReadOnly Property MENAIn() As Boolean
        Get
            If _menaIn Is Nothing Then
                Dim param As cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.Race.MENA")
                _menaIn = param.CharacterValue.IsEqual("YES")
            End If
            Return _menaIn.Value
        End Get
    End Property

    ''' <summary>
    ''' Returns 0, the Short default, when the parameter is missing or its pair maximum is empty.
    ''' UpdateFoster passes this and IncomeHouseHoldSizeMax as bounds to the new income
    ''' determination.
    ''' </summary>
    Public ReadOnly Property IncomeHouseHoldSizeMin() As Short
        Get
            Dim retVal As Short
            Dim param As cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.IncomeHouseholdSizeError")
            If Not param Is Nothing AndAlso param.PairMax.HasValue Then
                retVal = Convert.ToInt16(param.PairMin.Value)
            End If
            Return retVal
        End Get
    End Property

    Public ReadOnly Property IncomeHouseHoldSizeMax() As Short
        Get
            Dim retVal As Short
            Dim param As cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.IncomeHouseholdSizeError")
            If Not param Is Nothing AndAlso param.PairMax.HasValue Then
                retVal = Convert.ToInt16(param.PairMax.Value)
            End If
            Return retVal
        End Get
    End Property


    ''' <summary>
    ''' Staff ID of the logged-in user. EUIssuanceRemoved stamps it as InsertStfpID on each removal
    ''' record.
    ''' </summary>
    Public Function GetUserId() As System.Guid
        Return _loginService.GetStfpID
    End Function


    ''' <summary>
    ''' Applies a foster toggle to the first participant. The flag and both foster dates always
    ''' change. Income family, adjunct eligibility, formula and EBT changes happen only when the
    ''' member is not a parent or guardian. On the foster side the participant is moved into a
    ''' foster income family. On the other side that family is ended and the participant is linked
    ''' back to the endorser's. Validate runs last; its return value is not used, but it refreshes
    ''' the status bar and the close lock.
    ''' </summary>
    Public Sub UpdateFoster(ByVal isFoster As Boolean)
        ' Both foster dates are cleared on every call. When the flag is set to True, Validate then
        ' reports the missing-date error until one of the dates is entered.
        FamilyMember.cParticipantList(0).FosterChildIn = isFoster
        FamilyMember.cParticipantList(0).FosterChildDt = Nothing
        FamilyMember.cParticipantList(0).FosterChildChangeDt = Nothing
        '  Add person to economic unit if this is the first time participant on WIC 
        '  Remove person from economic unit if the participant is no longer a foster or family, since we just got changed. 

        'If this is a foster. If already a parent or guardian, nothing goes on to that.

        If (isFoster) Then
            ' For a parent or guardian nothing beyond the flag and dates changes before Validate.
            If (Not FamilyMember.ParentGuardianIn) Then

                Dim fosterIncomeFamily As cIncomeFamily = FamilyMember.FosterIncomeFamily

                ' An existing foster income family is reopened by clearing all three end-date
                ' fields, instead of a second family being created.
                If (Not fosterIncomeFamily Is Nothing) Then
                    fosterIncomeFamily.EndDt = Nothing
                    fosterIncomeFamily.EndDtDate = Nothing
                    fosterIncomeFamily.EndDtAsSaved = Nothing
                Else           'Create a new foster Income family.
                    fosterIncomeFamily = New cIncomeFamily(Data.ID)
                    ' The description is capped at 40 characters. A 45-character name keeps its
                    ' first 40.
                    If FamilyMember.FullNameFirstNameFirst.Length > 40 Then
                        fosterIncomeFamily.Description = FamilyMember.FullNameFirstNameFirst.Substring(0, 40)
                    Else
                        fosterIncomeFamily.Description = FamilyMember.FullNameFirstNameFirst
                    End If

                    ' The economic unit number comes from the member's FFMemberID. The effective
                    ' date is now, stored in three consistent forms: the offset value, the
                    ' as-saved copy and the date part.
                    fosterIncomeFamily.EconomicUnitNr = FamilyMember.FFMemberID
                    fosterIncomeFamily.EffectiveDt = System.DateTimeOffset.Now
                    fosterIncomeFamily.EffectiveDtAsSaved = fosterIncomeFamily.EffectiveDt
                    fosterIncomeFamily.EffectiveDtDate = fosterIncomeFamily.EffectiveDt.Date
                    fosterIncomeFamily.InsertDt = Date.UtcNow

                    ' The new family joins the benefit family's income family list, so it is kept
                    ' with the rest of the family data.
                    Data.cIncomeFamilyList.Add(fosterIncomeFamily)
                End If


                Dim adjList As IEnumerable(Of cAdjunctEligibility) = Nothing
                ' The endorser's income family. When it is Nothing, adjunct eligibility is left as
                ' it is, and EBT issuances removed further down get no removal record in this
                ' branch.
                Dim currentIncF As cIncomeFamily = Data.CurrentEndorserIncomeFamily
                If (Not currentIncF Is Nothing) Then
                    ' Adjunct eligibility is reorganised only when the participant has some and
                    ' the endorser's family has a current income determination. Otherwise it is
                    ' left untouched.
                    If FamilyMember.cParticipantList(0).cAdjunctEligibilityList.Count > 0 Then
                        Dim curADJ As cIncomeDeterm = currentIncF.CurrentIncomeDeterm  'CurrentIncomeDeterm presently looks at UploadStatus RCLosed - should be fine.
                        Dim hTable As New Hashtable

                        If (Not curADJ Is Nothing) Then
                            ' This query is lazy. It runs at Count and again in the loop further
                            ' down, after the non-matching rows have been removed, and still
                            ' yields the same matching rows, which stay in the active list.
                            adjList = From adj As cAdjunctEligibility In FamilyMember.cParticipantList(0).cAdjunctEligibilityList Where adj.IncD_ID = curADJ.ID


                            If (Not adjList Is Nothing) AndAlso adjList.Count > 0 Then
                                ' Rows tied to any other income determination are the ones moved
                                ' to the deleted list.
                                Dim adjListToRemove As IEnumerable(Of cAdjunctEligibility) = From adj As cAdjunctEligibility In FamilyMember.cParticipantList(0).cAdjunctEligibilityList Where adj.IncD_ID <> curADJ.ID


                                If (adjListToRemove) IsNot Nothing AndAlso adjListToRemove.Count > 0 Then
                                    FamilyMember.cParticipantList(0).cAdjunctEligibilityDeletedList.AddRange(adjListToRemove)
                                    ' The loop walks the whole deleted list, including rows put
                                    ' there by earlier calls, and removes each one from the active
                                    ' list.
                                    For Each d As cAdjunctEligibility In FamilyMember.cParticipantList(0).cAdjunctEligibilityDeletedList
                                        FamilyMember.cParticipantList(0).cAdjunctEligibilityList.Remove(d)
                                    Next
                                End If

                                ' A new determination is created under the foster family, and the
                                ' matching rows are repointed to it. For example, with three rows
                                ' of which two belong to the endorser's current determination, one
                                ' row is deleted and two follow the participant.
                                Dim newInc As New cIncomeDeterm(fosterIncomeFamily.ID, IncomeHouseHoldSizeMax, IncomeHouseHoldSizeMin, Guid.Empty)
                                fosterIncomeFamily.cIncomeDetermList.Add(newInc)
                                For Each adj As cAdjunctEligibility In adjList
                                    adj.IncD_ID = newInc.ID
                                Next
                            Else
                                ' No row belongs to the current determination, so every row moves
                                ' to the deleted list and the active list is emptied.
                                FamilyMember.cParticipantList(0).cAdjunctEligibilityDeletedList.AddRange(FamilyMember.cParticipantList(0).cAdjunctEligibilityList)
                                FamilyMember.cParticipantList(0).cAdjunctEligibilityList.RemoveRange(0, FamilyMember.cParticipantList(0).cAdjunctEligibilityList.Count)
                            End If
                        End If


                    End If
                End If  ' this closes currentIncF Not nothing

                With FamilyMember.cParticipantList(0)

                    ' Only the first participant-income-family link is repointed to the foster
                    ' family. Without any link, a new one is created with a fresh ID and a UTC
                    ' insert time.
                    If .cParticipantIncFamilyList.Count > 0 Then
                        .cParticipantIncFamilyList(0).IncF_ID = fosterIncomeFamily.ID
                    Else
                        Dim pif As New cParticipantIncFamily()
                        pif.ID = Guid.NewGuid()
                        pif.InsertDt = Date.UtcNow
                        pif.IncF_ID = fosterIncomeFamily.ID
                        pif.Part_ID = FamilyMember.cParticipantList(0).ID
                        .cParticipantIncFamilyList.Add(pif)
                    End If
                    If (.cReturnedFormulaList.Count > 0) Then

                        ' Every returned formula is moved to the deleted list. The loop walks the
                        ' deleted list, not the active one, so removing from the active list
                        ' inside it is allowed.
                        Dim filteredFormulas As List(Of cReturnedFormula) = (From retForm In .cReturnedFormulaList Select retForm).ToList
                        If (Not filteredFormulas Is Nothing) Then
                            .cReturnedFormulaDeletedList.AddRange(filteredFormulas)
                            For Each form As cReturnedFormula In .cReturnedFormulaDeletedList
                                .cReturnedFormulaList.Remove(form)
                            Next
                        End If
                    End If
                    If (.cParticipantEBTIssuanceList.Count > 0) Then

                        ' Only issuances first used on or after the first of the current month
                        ' are removed. Run on the 17th, the cutoff is the 1st, so issuances
                        ' from the month before stay. The query is lazy and runs at Count, again
                        ' at AddRange and again at ToList, before anything is removed.
                        Dim filteredEBTList As IEnumerable(Of cParticipantEBTIssuance) = From issuance In .cParticipantEBTIssuanceList Where issuance.FirstUseDtDate.Value >= New Date(Date.Now.Year, Date.Now.Month, 1)
                        ' This is only a re-projection of the same lazy query. The ToList in the
                        ' loop takes a snapshot, so Remove does not change the sequence being
                        ' walked.
                        Dim ebtList As IEnumerable(Of cParticipantEBTIssuance) = (From issuance In filteredEBTList Select issuance)

                        If (ebtList.Count > 0) Then
                            .cParticipantEBTIssuanceDeletedList.AddRange(ebtList)
                            ' Only the issuances just removed get a removal record. In this branch
                            ' the records go to the endorser's income family, when there is one.
                            For Each ebtItem As cParticipantEBTIssuance In ebtList.ToList()
                                .cParticipantEBTIssuanceList.Remove(ebtItem)
                                If Not currentIncF Is Nothing Then
                                    EUIssuanceRemoved(currentIncF, ebtItem)
                                End If
                            Next
                        ElseIf (.cParticipantEBTIssuanceDeletedList.Count > 0) Then
                            'Put back. !!! Rather check before adding.

                            .cParticipantEBTIssuanceList.AddRange(.cParticipantEBTIssuanceDeletedList)
                            ' Restoring runs only when the active list still has issuances but
                            ' none of them was first used this month. Every deleted issuance comes
                            ' back, and the deleted list is emptied.
                            .cParticipantEBTIssuanceDeletedList.Clear()
                            ' Joins the foster family's removal records to the restored issuances
                            ' by PEIID, keeping only records still marked isNew. Those records are
                            ' dropped, so a restored issuance keeps no unsaved removal record.
                            ' Saved records stay.
                            Dim issuanceRemovedList As IEnumerable(Of cEUIssuanceRemoved) = (From removedIssuance As cEUIssuanceRemoved In fosterIncomeFamily.cEUIssuanceRemovedList, issuance As cParticipantEBTIssuance In .cParticipantEBTIssuanceList Where issuance.ID = removedIssuance.PEIID AndAlso removedIssuance.isNew).Select(Function(c) c.removedIssuance)

                            If issuanceRemovedList.Count > 0 Then
                                fosterIncomeFamily.cEUIssuanceRemovedList.RemoveAll(Function(c) issuanceRemovedList.Contains(c))
                            End If

                        End If
                    End If
                End With ' member with point to cParticipantList(0)

            End If
        Else
            'if they are no longer a foster child.
            If (Not FamilyMember.ParentGuardianIn) Then
                ' This is the 2949 fix to remove income Family in this case, since they are no longer foster child.
                'Let us set End date on this income Family, so that the family members formulas can be set or reused for setting EU.
                Dim endIncomeFamily As cIncomeFamily = Data.GetIncomeFamily(FamilyMember.FullNameFirstNameFirst)
                ' The family is found by the member's full name. When none matches, nothing is
                ' ended, and issuances removed below get no removal record.
                If (Not endIncomeFamily Is Nothing) Then
                    ' All three end-date fields are set from one timestamp, so they stay
                    ' consistent.
                    endIncomeFamily.EndDt = System.DateTimeOffset.Now
                    endIncomeFamily.EndDtAsSaved = endIncomeFamily.EndDt
                    endIncomeFamily.EndDtDate = endIncomeFamily.EndDt.Value.Date

                End If
                'Get current Endorser - we need his economic unit issuance status.
                Dim currentIncF As cIncomeFamily = Data.CurrentEndorserIncomeFamily

                With FamilyMember.cParticipantList(0)

                    ' The participant is linked to the endorser's income family, when there is
                    ' one, the same way as the foster branch links to the foster family.
                    If Not currentIncF Is Nothing Then
                        If .cParticipantIncFamilyList.Count > 0 Then
                            .cParticipantIncFamilyList(0).IncF_ID = currentIncF.ID
                        Else
                            '  Create one.  ********THIS SOMETIMES CREATES DUPLICATE ROWS FOR A PARTICIPANT
                            Dim pif As New cParticipantIncFamily()
                            pif.ID = Guid.NewGuid()
                            pif.InsertDt = Date.UtcNow
                            pif.IncF_ID = currentIncF.ID
                            pif.Part_ID = .ID
                            .cParticipantIncFamilyList.Add(pif)
                        End If
                    End If
                    ' Every returned formula is moved to the deleted list here too, whatever the
                    ' foster state.
                    If (.cReturnedFormulaList.Count > 0) Then

                        Dim filteredFormulas As List(Of cReturnedFormula) = (From retForm In .cReturnedFormulaList Select retForm).ToList
                        If (Not filteredFormulas Is Nothing) Then
                            .cReturnedFormulaDeletedList.AddRange(filteredFormulas)
                            For Each form As cReturnedFormula In .cReturnedFormulaDeletedList
                                .cReturnedFormulaList.Remove(form)
                            Next
                        End If
                    End If
                    If (.cParticipantEBTIssuanceList.Count > 0) Then

                        ' Same this-month cutoff as in the foster branch: only issuances first
                        ' used on or after the first of the current month are removed.
                        Dim filteredEBTList As IEnumerable(Of cParticipantEBTIssuance) = From issuance In .cParticipantEBTIssuanceList Where issuance.FirstUseDtDate.Value >= New Date(Date.Now.Year, Date.Now.Month, 1)
                        Dim ebtList As IEnumerable(Of cParticipantEBTIssuance) = (From issuance In filteredEBTList Select issuance)

                        If (ebtList.Count > 0) Then
                            .cParticipantEBTIssuanceDeletedList.AddRange(ebtList)
                            For Each ebtItem As cParticipantEBTIssuance In ebtList.ToList()
                                .cParticipantEBTIssuanceList.Remove(ebtItem)
                                ' In this branch the removal records go to the foster income
                                ' family that was just ended, if one was found, not to the
                                ' endorser's.
                                If Not endIncomeFamily Is Nothing Then
                                    EUIssuanceRemoved(endIncomeFamily, ebtItem)
                                End If
                            Next
                        ElseIf (.cParticipantEBTIssuanceDeletedList.Count > 0) Then
                            'Put back. !!! Rather check before adding.

                            .cParticipantEBTIssuanceList.AddRange(.cParticipantEBTIssuanceDeletedList)
                            .cParticipantEBTIssuanceDeletedList.Clear()
                            ' On the restore path, unsaved removal records are cleared from the
                            ' endorser's family. With no endorser family, the issuances come back
                            ' and no records are touched.
                            If Not currentIncF Is Nothing Then
                                Dim issuanceRemovedList As IEnumerable(Of cEUIssuanceRemoved) = (From removedIssuance As cEUIssuanceRemoved In currentIncF.cEUIssuanceRemovedList, issuance As cParticipantEBTIssuance In .cParticipantEBTIssuanceList Where issuance.ID = removedIssuance.PEIID AndAlso removedIssuance.isNew).Select(Function(c) c.removedIssuance)

                                If issuanceRemovedList.Count > 0 Then
                                    currentIncF.cEUIssuanceRemovedList.RemoveAll(Function(c) issuanceRemovedList.Contains(c))
                                End If
                            End If

                        End If
                    End If
                End With ' member with point to cParticipantList(0)

            End If
        End If

        ' Refreshes the status bar and the workspace close lock after the changes above.
        Validate()

    End Sub

    ''' <summary>
    ''' This is a new function that will capture removed Participant Issuances.
    ''' </summary>
    ''' <param name="incF">cIncomeFamily</param>
    ''' <param name="issuance">cParticipantEBTIssuance</param>
    Public Sub EUIssuanceRemoved(ByVal incF As cIncomeFamily, ByVal issuance As cParticipantEBTIssuance)
        ' Add it to the Removed Issuance list as a historical backup.
        Dim eurbEntity As New cEUIssuanceRemoved
        ' Every call creates a new record with a new ID, even when the same issuance was recorded
        ' before.
        eurbEntity.ID = System.Guid.NewGuid
        eurbEntity.PEIID = issuance.ID
        eurbEntity.IncF_ID = incF.ID
        eurbEntity.SFI_ID = issuance.SFI_ID

        ' The participant and prescription links are cleared. The record points to the issuance
        ' only through PEIID and to the family through IncF_ID.
        eurbEntity.Part_ID = Nothing
        eurbEntity.PRx_ID = Nothing
        ' The create, first-use and last-use values are each copied in all three forms: the offset
        ' value, the date part and the as-saved copy.
        eurbEntity.CreateDt = issuance.CreateDt
        eurbEntity.CreateDtDate = issuance.CreateDtDate
        eurbEntity.CreateDtAsSaved = issuance.CreateDtAsSaved
        eurbEntity.FirstUseDt = issuance.FirstUseDt
        eurbEntity.FirstUseDtDate = issuance.FirstUseDtDate
        eurbEntity.FirstUseDtAsSaved = issuance.FirstUseDtAsSaved
        eurbEntity.LastUseDt = issuance.LastUseDt
        eurbEntity.LastUseDtDate = issuance.LastUseDtDate
        eurbEntity.LastUseDtAsSaved = issuance.LastUseDtAsSaved
        eurbEntity.InsertStfpID = GetUserId()
        eurbEntity.InsertDt = Date.UtcNow

        ' The record is added before the foods are handled, so it exists even when the issuance
        ' has no foods.
        incF.cEUIssuanceRemovedList.Add(eurbEntity)

        ' PUT the associated foods on the dummy SFI.
        If (issuance.cParticipantEBTIssueFoodList.Count > 0) Then

            For Each issueFood As cParticipantEBTIssueFood In issuance.cParticipantEBTIssueFoodList

                ' Looks for a food item with the issuance's SFI_ID and the food's PCon_ID.
                ' Existing items are not changed. So if two foods share a PCon_ID with quantities
                ' 2 and 3 and no item exists, one placeholder with quantity 2 is added.
                Dim sfiFoodItem As cSFIFoodItem = _datamodule.SFIFoodItems.Where(Function(c) c.ID = issuance.SFI_ID AndAlso c.PCon_ID = issueFood.PCon_ID).FirstOrDefault()
                If sfiFoodItem Is Nothing Then
                    'no SFI, so create a dummy, empty SFI
                    Dim fakeSFI As New cSFIFoodItem
                    fakeSFI.ID = issuance.SFI_ID
                    fakeSFI.PCon_ID = issueFood.PCon_ID
                    fakeSFI.ItemQt = issueFood.Quantity
                    _datamodule.SFIFoodItems.Add(fakeSFI)
                End If
            Next  ' Each

        End If


    End Sub

    ''' <summary>
    ''' Replaces the race rows wholesale. Every call moves all current rows to the deleted list,
    ''' even when the selection is unchanged, then adds one new row per True flag in a fixed order.
    ''' With no flag set the list stays empty, and Validate reports the race error for participants
    ''' who are neither precertified nor VOC.
    ''' </summary>
    Public Sub updateRaces(ByVal white As Boolean, ByVal black As Boolean, ByVal asian As Boolean, ByVal indian As Boolean, ByVal islander As Boolean)
        Dim race As cParticipantRace

        ' The rows are copied to the deleted list before Clear. In the other order they would be
        ' lost without a deletion record.
        FamilyMember.cParticipantList(0).cParticipantRaceDeletedList.AddRange(FamilyMember.cParticipantList(0).cParticipantRaceList)
        FamilyMember.cParticipantList(0).cParticipantRaceList.Clear()
        If white Then
            race = New cParticipantRace(True, FamilyMember.cParticipantList(0).ID)
            race.RaceCd = "05"
            FamilyMember.cParticipantList(0).cParticipantRaceList.Add(race)
        End If
        If black Then
            race = New cParticipantRace(True, FamilyMember.cParticipantList(0).ID)
            race.RaceCd = "03"
            FamilyMember.cParticipantList(0).cParticipantRaceList.Add(race)
        End If
        If asian Then
            race = New cParticipantRace(True, FamilyMember.cParticipantList(0).ID)
            race.RaceCd = "02"
            FamilyMember.cParticipantList(0).cParticipantRaceList.Add(race)
        End If
        If indian Then
            race = New cParticipantRace(True, FamilyMember.cParticipantList(0).ID)
            race.RaceCd = "01"
            FamilyMember.cParticipantList(0).cParticipantRaceList.Add(race)
        End If
        If islander Then
            race = New cParticipantRace(True, FamilyMember.cParticipantList(0).ID)
            race.RaceCd = "04"
            FamilyMember.cParticipantList(0).cParticipantRaceList.Add(race)
        End If
        ' Rechecks the participant so the status bar reflects the new race selection.
        Validate()
    End Sub


    ''' <summary>
    ''' Runs the checks in a fixed order. The first one that fails fetches a numbered message from
    ''' the error service, formats it with a field label and shows it on the status bar, and
    ''' errorFound skips every later check. The outcome sets whether the modal workspace may close.
    ''' In view level no check runs.
    ''' </summary>
    Public Function Validate() As Boolean

        ' Every check reads this first participant, apart from a few that go through FamilyMember
        ' directly.
        Dim participant As cParticipant = FamilyMember.cParticipantList(0)

        Microsoft.Practices.EnterpriseLibrary.Validation.Validation.Validate(participant)
        Dim error_svc As IErrorMessageService = MyBase.WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim valid As String = String.Empty
        Dim errorMessage As New cErrorMessage
        Dim errorFound As Boolean = False

        If Not Me.ViewLevel Then
            'Sex
            If Not errorFound Then
                ' Passing this check guarantees a non-blank SexCd for the later Trim and IsEqual
                ' calls.
                If String.IsNullOrWhiteSpace(participant.SexCd) Then
                    errorMessage = error_svc.GetErrorMessage(9001)
                    MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Sex"))
                    errorFound = True
                End If
            End If
            'Male can not be pregnant, not breastfeeding, breastfeeding.
            If Not errorFound Then
                ' This check runs only with SOGI off: a pregnant or breastfeeding participant with
                ' sex M fails. Reading SOGIEnabled here also fills the cached field read further
                ' down.
                If Not SOGIEnabled Then
                    If participant.IsPregnant OrElse participant.IsNotBreastfeeding OrElse participant.IsBreastfeeding Then
                        If participant.SexCd.Trim = "M" Then
                            errorMessage = error_svc.GetErrorMessage(9033)
                            MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Sex"))
                            errorFound = True
                        End If
                    End If
                End If
            End If

            If Not errorFound Then
                'Check the par type.  If a C, or I should not be able to select O
                If Not String.IsNullOrWhiteSpace(participant.SexCd) Then
                    ' The null-conditional gives Nothing when there is no current participant
                    ' type.
                    Dim parType As String = FamilyMember.cParticipantList(0).CurrentParticipantType?.Category
                    ' The as-saved birth date is preferred. BirthDt is used only when that has no
                    ' value.
                    Dim birthDt As Date? = FamilyMember.BirthDtAsSaved.GetDateOnly
                    If Not birthDt.HasValue Then
                        birthDt = FamilyMember.BirthDt.GetDateOnly
                    End If
                    If (birthDt.HasValue AndAlso birthDt.Value.AddYears(5) >= Date.Now.Date) OrElse _
                        (parType.IsEqual("I") OrElse parType.IsEqual("C")) Then
                        If FamilyMember.cParticipantList(0).SexCd.IsEqual("O") Then
                            errorMessage = error_svc.GetErrorMessage(9033)
                            MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Sex"))
                            errorFound = True
                        End If
                    End If
                End If
            End If

            If Not errorFound Then
                ' The cached field can be read directly here: reaching this point means the
                ' earlier sex check passed, so the SOGIEnabled read above has already filled it.
                If Not _sogiEnabled Is Nothing AndAlso _sogiEnabled.Value Then
                    ' With SOGI on, sex O needs OtherGender text, a participant marked as needing
                    ' orientation needs an orientation code, and orientation SOME needs
                    ' OtherOrientation text.
                    If participant.SexCd.IsEqual("O") AndAlso String.IsNullOrWhiteSpace(participant.OtherGender) Then
                        errorMessage = error_svc.GetErrorMessage(9001)
                        MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Sex - Other"))
                        errorFound = True
                    End If

                    If Not errorFound Then
                        If participant.OrientationNeeded AndAlso String.IsNullOrWhiteSpace(participant.OrientationCd) Then
                            errorMessage = error_svc.GetErrorMessage(9001)
                            MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Orientation"))
                            errorFound = True
                        End If
                    End If
                    If Not errorFound Then
                        If participant.OrientationCd.IsEqual("SOME") AndAlso String.IsNullOrWhiteSpace(participant.OtherOrientation) Then
                            errorMessage = error_svc.GetErrorMessage(9001)
                            MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Orientation - Other"))
                            errorFound = True
                        End If
                    End If
                End If
            End If

            'Date of Birth
            If Not errorFound Then
                ' The birth date must be present, and Date.MinValue counts as empty.
                If Not participant.BirthDtDate.HasValue Then
                    errorMessage = error_svc.GetErrorMessage(9001)
                    MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Date of Birth"))
                    errorFound = True
                Else
                    If Date.Compare(participant.BirthDtDate.Value, Date.MinValue) = 0 Then
                        errorMessage = error_svc.GetErrorMessage(9001)
                        MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Date of Birth"))
                        errorFound = True
                    End If
                End If
            End If

            'if expected birthdate is populated, must be within 8 weeks (56 days) of birth and 20 weeks (140 days) after
            If Not errorFound Then
                ' A MinValue expected date counts as empty. For a birth on day 0, expected dates
                ' from day -56 through day 140 pass. Day -57 gives error 10052 and day 141 gives
                ' error 10053.
                If participant.ExpectedBirthDtDate.HasValue Then
                    If Not participant.ExpectedBirthDtDate.Value.Equals(Date.MinValue) Then
                        If participant.BirthDtDate.HasValue Then
                            Dim dateMin As Date = participant.BirthDtDate.Value.AddDays(-56)
                            Dim dateMax As Date = participant.BirthDtDate.Value.AddDays(140)
                            If Date.Compare(participant.ExpectedBirthDtDate.Value, dateMin) < 0 Then
                                errorMessage = error_svc.GetErrorMessage(10052)
                                MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Expected Date of Birth"))
                                errorFound = True
                            End If

                            If Date.Compare(participant.ExpectedBirthDtDate.Value.Date, dateMax) > 0 Then
                                errorMessage = error_svc.GetErrorMessage(10053)
                                MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Expected Date of Birth"))
                                errorFound = True
                            End If
                        End If
                    End If
                End If
            End If
            ' PRE and VOC infant make sure the days is less than systemparam age days
            If Not errorFound Then
                ' Precertified and VOC participants skip the Hispanic, mother and race checks.
                ' Only new precertified infants get the age check: with a parameter of 5, a
                ' six-day-old fails.
                If participant.IsPreCertifiedApplicationType OrElse participant.IsVOCApplicationType Then
                    'If the application type is precert  and this is a new infant then the infant may not be older than 5 days
                    If participant.IsPreCertifiedApplicationType AndAlso participant.isNew AndAlso participant.IsInfant AndAlso FamilyMember.cParticipantList(0).AgeInDays > PrecertMaxDays Then
                        errorMessage = error_svc.GetErrorMessage(20006)
                        errorMessage.PublicErrorDc = String.Format(errorMessage.PublicErrorDc, "Participant", PrecertMaxDays.ToString())
                        MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & errorMessage.PublicErrorDc)
                        errorFound = True
                    End If
                Else
                    'Hispanic
                    If Not errorFound Then
                        If Not FamilyMember.cParticipantList(0).HispanicIn.HasValue Then
                            errorMessage = error_svc.GetErrorMessage(9001)
                            MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Hispanic/Latino"))
                            errorFound = True
                        End If
                    End If

                    'MomPart  Enabled when 0 < x < 24 months
                    If Not errorFound Then
                        ' Infants and children under 24 months need a mother ID that is present
                        ' and not Guid.Empty. An 18-month-old without one fails; at 24 months the
                        ' check no longer applies.
                        If participant.IsInfant AndAlso participant.AgeInMonths < 24 Then
                            If Not participant.MomPart_ID.HasValue OrElse participant.MomPart_ID.Equals(Guid.Empty) Then
                                errorMessage = error_svc.GetErrorMessage(9001)
                                MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Mother"))
                                errorFound = True
                            End If
                        ElseIf participant.IsChild AndAlso participant.AgeInMonths < 24 Then
                            If Not participant.MomPart_ID.HasValue OrElse participant.MomPart_ID.Equals(Guid.Empty) Then
                                errorMessage = error_svc.GetErrorMessage(9001)
                                MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Mother"))
                                errorFound = True
                            End If
                        End If
                    End If

                    'race must have 1 selection
                    If Not errorFound Then
                        ' At least one race row must be present. updateRaces called with every
                        ' flag False leaves none.
                        If FamilyMember.cParticipantList(0).cParticipantRaceList.Count < 1 Then
                            errorMessage = error_svc.GetErrorMessage(9001)
                            MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Race"))
                            errorFound = True
                        End If
                    End If
                End If
            End If


            'at least 1 date must be entered if foster child indicator = yes
            If Not errorFound Then
                ' A foster child needs at least one of the two foster dates, and UpdateFoster
                ' clears both.
                If FamilyMember.cParticipantList(0).FosterChildIn Then
                    If Not participant.FosterChildDt.HasValue Then
                        If Not participant.FosterChildChangeDt.HasValue Then
                            errorMessage = error_svc.GetErrorMessage(9001)
                            MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Entered Foster Care Date or Changed Foster Families Date"))
                            errorFound = True
                        End If
                    End If
                End If
            End If

            'When this participantis recorded as their child's Mother, does this patirpant have this child as an infant on any record of pregnancy and vice versa
            'AT risk List Info Infant
            If Not errorFound Then
                ' For an infant being edited, any pregnancy of a current participant that lists an
                ' infant with exactly this full name must belong to the mother stored on the saved
                ' copy of the participant, not the edited one. The first mismatch ends all three
                ' loops.
                If participant.IsInfant AndAlso FamilyMember.IsInEditMode Then
                    Dim filter As New Hashtable
                    filter.Add("ID", participant.ID)
                    Dim oldParticipant As cParticipant = (Data.AllParticipants.FindFirstInTheList(filter))
                    For Each part As cParticipant In Data.CurrentParticipants
                        For Each preg As cPregnancy In part.cPregnancyList
                            For Each infBorn As cInfantBorn In preg.cInfantBornList
                                If infBorn.InfantFullName.Equals(participant.FullNameFirstNameFirst) Then
                                    If Not preg.Part_ID.Equals(oldParticipant.MomPart_ID) Then
                                        errorMessage = error_svc.GetErrorMessage(9554)
                                        MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Mother on WIC"))
                                        errorFound = True
                                        Exit For
                                    End If
                                End If
                            Next
                            If errorFound Then
                                Exit For
                            End If
                        Next
                        If errorFound Then
                            Exit For
                        End If

                    Next
                End If
            End If
            'Foster Child Dates
            'foster child date of birth
            If Not errorFound Then
                ' Neither foster date may fall before the birth date. The same day as the birth
                ' passes.
                If participant.FosterChildDt.HasValue Then
                    If participant.BirthDtDate.HasValue Then
                        If Date.Compare((participant.FosterChildDt.Value.Date), participant.BirthDtDate.Value) < 0 Then
                            errorMessage = error_svc.GetErrorMessage(9007)
                            MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Entered Foster Care Date", "Date of Birth"))
                            errorFound = True
                        End If
                    End If
                End If
            End If
            'changed foster child date of birth
            If Not errorFound Then
                If participant.FosterChildChangeDt.HasValue Then
                    If participant.BirthDtDate.HasValue Then
                        If Date.Compare(participant.FosterChildChangeDt.Value.Date, participant.BirthDtDate.Value) < 0 Then
                            errorMessage = error_svc.GetErrorMessage(9007)
                            MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Changed Foster Families Date", "Date of Birth"))
                            errorFound = True
                        End If
                    End If
                End If
            End If
            'FosterChildDt must be less than or equal to the application Datetime.now
            If Not errorFound Then
                ' Neither foster date may be later than now. Today's date passes, because its
                ' midnight is before the current time; tomorrow fails.
                If participant.FosterChildDt.HasValue Then
                    If Date.Compare(participant.FosterChildDt.Value.Date, Date.Now) > 0 Then
                        errorMessage = error_svc.GetErrorMessage(9008)
                        MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Entered Foster Care Date", "Current Date"))
                        errorFound = True
                    End If
                End If
            End If
            'FosterChildChangeDt must be less than or equal to the application datetime.now
            If Not errorFound Then
                If participant.FosterChildChangeDt.HasValue Then
                    If Date.Compare(participant.FosterChildChangeDt.Value.Date, Date.Now) > 0 Then
                        errorMessage = error_svc.GetErrorMessage(9008)
                        MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Changed Foster Families Date", "Current Date"))
                        errorFound = True
                    End If
                End If
            End If
        End If


        ' Closing is allowed only with no error. In view level no check runs, so closing is always
        ' allowed.
        _myWorkSpace.CanClose = Not errorFound
        Return (valid.Length = 0)
    End Function

    ''' <summary>
    ''' Unlike Validate, this returns True when an error was found. It checks only EBT-state
    ''' participants with a current income family link, and fails when that family has any active
    ''' card. It does not touch the workspace close lock.
    ''' </summary>
    Public Function ValidateNoLongerFoster() As Boolean

        Dim participant As cParticipant = FamilyMember.cParticipantList(0)


        Dim error_svc As IErrorMessageService = MyBase.WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim valid As String = String.Empty
        Dim errorMessage As New cErrorMessage
        Dim errorFound As Boolean = False

        Dim partIncFamily As cParticipantIncFamily = participant.CurrentParticipantIncFamily

        'ebt can not end via foster child indicating they are no longer
        If Not errorFound AndAlso participant.IsEBTState AndAlso Not partIncFamily Is Nothing Then

            ' The linked family is found by ID, and the first active card ends both loops.
            For Each incFamily As cIncomeFamily In Data.cIncomeFamilyList
                If incFamily.ID.Equals(partIncFamily.IncF_ID) Then
                    For Each card As cEBTCard In incFamily.cEBTCardList
                        If card.IsAnActiveCard Then
                            errorMessage = error_svc.GetErrorMessage(9555)
                            MyBase.View.SetStatusBarError(errorMessage.PublicErrorCd.ToString & " " & String.Format(errorMessage.PublicErrorDc, "Active Card"))
                            errorFound = True
                        End If
                        If errorFound Then
                            Exit For
                        End If
                    Next

                End If
                If errorFound Then
                    Exit For
                End If
            Next
        End If


        Return errorFound

    End Function

    ''' <summary>
    ''' Delegates entirely to the data module.
    ''' </summary>
    Public Sub DeterminePremature(ByVal participant As cParticipant)
        _datamodule.DeterminePremature(participant)
    End Sub

    ''' <summary>
    ''' If the EDD isn't equal the Original Value( Confirmed will always be 1 if true ) and this is infant then see if there is a pregnancy record of mom, adjust the ExpectedDeliveryDt for infant, and the EDD and LMP for mom
    ''' If we don't have the childs pregnancy record of mom than we don't adjust anything 
    ''' </summary>
    Public Sub AdjustEDDandLMP(ByVal participant As cParticipant)
        Dim momPregnancy As cPregnancy = Nothing
        ' Acts only for an infant whose expected birth date differs from its original value. The
        ' original is read from OriginalValues and cast to a nullable DateTimeOffset.
        If (Not participant.ExpectedBirthDt.NullableDTOConvertAndEquals(CType(participant.OriginalValues("ExpectedBirthDt"), DateTimeOffset?))) AndAlso participant.IsInfant Then
            If participant.ExpectedBirthDt.HasValue Then
                ' Finds the current participant whose ID is the infant's MomPart_ID, takes her
                ' pregnancies that list an infant with the same FMem_ID, and picks the newest by
                ' InsertDt. With no match the result is Nothing and nothing changes.
                momPregnancy = (From part As cParticipant In _datamodule.BenefitFamily.CurrentParticipants Where part.ID = participant.MomPart_ID _
                            From preg As cPregnancy In part.cPregnancyList _
                            From infBorn As cInfantBorn In preg.cInfantBornList Where infBorn.FmemId = participant.FMem_ID _
                            Order By preg.InsertDt Descending _
                            Select preg).Distinct.FirstOrDefault
                If Not momPregnancy Is Nothing Then
                    ' The mother's record changes only if it already has an expected delivery date
                    ' that differs from the infant's. The LMP is then set 280 days earlier: an EDD
                    ' 280 days after day D gives an LMP of day D.
                    If momPregnancy.ExpectedDeliveryDt.HasValue Then
                        If Not momPregnancy.ExpectedDeliveryDt.NullableDTOConvertAndEquals(participant.ExpectedBirthDt) Then
                            momPregnancy.ExpectedDeliveryDt = participant.ExpectedBirthDt
                            momPregnancy.ExpectedDeliveryDtDate = participant.ExpectedBirthDtDate
                            ' Converting the Date back to DateTimeOffset uses the local time zone
                            ' offset.
                            momPregnancy.LastMenstrualPeriod = CType(momPregnancy.ExpectedDeliveryDt.Value.Date.AddDays(-280), DateTimeOffset)
                            momPregnancy.LastMenstrualPeriodDate = momPregnancy.LastMenstrualPeriod.Value.Date
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub LoadWICStatusHistory()
        ' Subscribers to the global WICStatusHistory topic open the history popup.
        RaiseEvent LoadStatusHistoryPopUp(Me, New EventArgs())
    End Sub

    'this is for from the app
    Public Sub CancelAndClose()
        ' The lock is released first so that the close in OnCloseView is not blocked.
        _myWorkSpace.CanClose = True
        ' Only outside edit mode does the participant wizard get told to return to the
        ' application.
        If Not FamilyMember.IsInEditMode Then
            Me.WorkItem.Services.Get(Of TALMEBEX.PopUpModule.Services.IBuildParticipantService)(True).ParticipantWizardFlowActionResult = ParticipantWizrdFlowAction.BackToApplication
        End If
        OnCloseView()
    End Sub

    Public Sub OnCloseView()
        ' For infants and children, the first birth-measurement anthro gets its gestation weeks
        ' recomputed from the pregnancy record before the view closes.
        If FamilyMember.cParticipantList(0).IsInfant OrElse FamilyMember.cParticipantList(0).IsChild Then
            Dim cAnthroGestBorn As cAnthro = FamilyMember.cParticipantList(0).cAnthroList.FirstOrDefault(Function(thisanthro) thisanthro.BirthMeasureIn)
            If Not cAnthroGestBorn Is Nothing Then
                cAnthroGestBorn.WeeksGestationNr = FamilyMember.cParticipantList(0).CalcWksGestBasedOnPregRecord(Nothing)
            End If

        End If
        ' Closing must be allowed before CloseView, since OnViewReady locked the workspace.
        _myWorkSpace.CanClose = True
        MyBase.CloseView()
        ' The view is disposed only if it implements IDisposable. The presenter is then disposed,
        ' so it must not be used after this call.
        If TypeOf View Is IDisposable Then
            DirectCast(Me.View, IDisposable).Dispose()
        End If
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Forwards to OnCloseView and ignores the event argument.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        OnCloseView()
    End Sub

End Class
