' Shows data received from a health information exchange in a view and lets the user choose which
' records to keep before they are written into the current participant's clinic records.
' OnViewReady reads the exchange type, data tables and dates from the root work item and hands
' them to the view. As the user checks or unchecks rows, the view calls AddRemoveTempRecord, which
' keeps matching temporary records in one list per record kind. FinalizeTempRecords then copies
' the kept records onto the participant or the prescription documentation, picking the target by
' the exchange type stored in OnViewReady. All three steps share that type field, so OnViewReady
' must run before the other two.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.Services
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.ClinicServicesDataModule.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.ClinicProxyService
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities

Public Class HIEDataDisplayPresenter
    Inherits Presenter(Of IHIEDataDisplay)

#Region "Private Members"

    ''' <summary>
    ''' Cache for ClinicAltitudeCd; Nothing means the clinic has not been looked up yet.
    ''' </summary>
    Private _clinicAltitudeCd As String
    Private _systemParamService As ISystemParameterService
    Private _clinicService As ILocalAgencyService

    ''' <summary>
    ''' Temporary records chosen by the user, one list per kind. Each list is cleared in OnViewReady
    ''' and read in FinalizeTempRecords, which uses only the first entry of most lists.
    ''' </summary>
    Private _pregnancies As New ClientList(Of cPregnancy)
    Private _anthros As New ClientList(Of cAnthro)
    Private _bws As New ClientList(Of cBloodWork)
    Private _interviews As New ClientList(Of InterviewEvaluation)
    Private _medDocs As New ClientList(Of cMedicalDocumentation)
    ''' <summary>
    ''' Exchange type as a byte. OnViewReady sets it, and every later step compares it against
    ''' EnumHIETypes values.
    ''' </summary>
    Private _HIEType As Byte
    ''' <summary>
    ''' Prescription documentation object taken from the work item item "RxForMedDoc" in the RX
    ''' case; FinalizeTempRecords writes the kept values into it.
    ''' </summary>
    Private _medDoc As cMedicalDocumentation
    Private _datamodule As IClinicServicesDataModuleService

#End Region

#Region "Public: Properties"

    ''' <summary>
    ''' CompositeUI fills these write-only properties with registered services when the presenter is
    ''' built, so the fields are set before the view becomes ready.
    ''' </summary>
    <ServiceDependency()>
    Public WriteOnly Property SystemParmService As ISystemParameterService
        Set(value As ISystemParameterService)
            _systemParamService = value
        End Set
    End Property

    <ServiceDependency()>
    Public WriteOnly Property ClinicService As ILocalAgencyService
        Set(value As ILocalAgencyService)
            _clinicService = value
        End Set
    End Property

    <ServiceDependency()>
    Public WriteOnly Property DataService As IClinicServicesDataModuleService
        Set(value As IClinicServicesDataModuleService)
            _datamodule = value
        End Set
    End Property
    ''' <summary>
    ''' Looked up once, on first read, from the clinic of the current family and kept for the rest
    ''' of the presenter's life. The lookup needs both the clinic service and the data-module
    ''' service to be injected.
    ''' </summary>
    Public ReadOnly Property ClinicAltitudeCd As String
        Get
            If _clinicAltitudeCd Is Nothing Then
                Dim clinic As cClinicList = _clinicService.GetClinic(_datamodule.CurrentFamilyClinicID)
                _clinicAltitudeCd = clinic.AltitudeCd
            End If

            Return _clinicAltitudeCd
        End Get
    End Property

    ''' <summary>
    ''' Read from the system parameter service on every access and not cached.
    ''' </summary>
    Public ReadOnly Property SysParamAnthroDisplayHeadCirc As Boolean
        Get
            Dim sysParam As cSystemParameter = _systemParamService.GetSystemParameter("ClinicServices.AnthroDisplayHeadCircumference")
            Dim param As Boolean = False

            ' A blank or whitespace value counts as False. Otherwise the result is True only when
            ' the value equals "YES" under the IsEqual extension.
            If Not String.IsNullOrWhiteSpace(sysParam.CharacterValue) Then
                param = sysParam.CharacterValue.IsEqual("YES")
            End If

            Return param
        End Get
    End Property

#End Region

#Region "Private: Methods & Eventhandlers"

    ''' <summary>
    ''' Forwards a close request to OnCloseView; the Boolean payload is not read.
    ''' </summary>
    Private Sub CloseMyView(e As EventArgs(Of Boolean))
        Me.OnCloseView()
    End Sub

    ''' <summary>
    ''' Moves the kept body-measure and bloodwork records onto the participant. For the PART type, a
    ''' birth measure goes into the participant's current anthro record, while a non-birth measure
    ''' goes there only when no birth measure was kept. Any measure not used that way is stamped
    ''' with the participant and appended to the anthro list. Bloodwork is handled the other way
    ''' round: HPART copies into the current bloodwork, while PART appends.
    ''' </summary>
    Private Sub FinalizeAnthroAndBWRecords(ByVal participant As cParticipant)
        Dim checkAnthro As Boolean = SysParamAnthroDisplayHeadCirc
        ' Find returns the first match, so at most one birth measure and one non-birth measure are
        ' carried over.
        Dim birthAnthro As cAnthro = _anthros.Find(Function(p) p.BirthMeasureIn)
        If birthAnthro IsNot Nothing Then

            If _HIEType.Equals(CType(EnumHIETypes.HealthInformationExchange_BWANTHRO_PART, Byte)) Then

                With participant.CurrentAnthro
                    ' Values are copied only into a record that is still new, so an existing
                    ' current record keeps its own values.
                    If .isNew Then
                        ' Keeps the collection day from the exchange but uses the current clock
                        ' time. For example, a value stamped at midnight and finalized at 14:30
                        ' becomes that same day at 14:30.
                        .CollectedDt = New DateTimeOffset(birthAnthro.CollectedDt.Value.Date.Add(Date.Now.TimeOfDay()))
                        .WeightLBS = birthAnthro.WeightLBS
                        .HeightInches = birthAnthro.HeightInches

                        If checkAnthro Then
                            .CircumferenceInches = birthAnthro.CircumferenceInches
                        Else
                            .CircumferenceInches = Nothing
                        End If

                        .BirthMeasureIn = birthAnthro.BirthMeasureIn
                    End If
                End With
            Else
                ' In this case the temporary record itself becomes a participant record rather
                ' than being copied.
                birthAnthro.Part_ID = participant.ID
                birthAnthro.RecordedDt = DateTimeOffset.Now
                birthAnthro.CollectedDt = New DateTimeOffset(birthAnthro.CollectedDt.Value.Date.Add(Date.Now.TimeOfDay()))
                ' With head circumference display turned off, the circumference is cleared before
                ' the record is kept.
                If checkAnthro Then
                    birthAnthro.CircumferenceInches = birthAnthro.CircumferenceInches
                Else
                    birthAnthro.CircumferenceInches = Nothing
                End If
                participant.cAnthroList.Add(birthAnthro)
            End If
        End If

        Dim nonBirthAnthro As cAnthro = _anthros.Find(Function(p) Not p.BirthMeasureIn)
        If nonBirthAnthro IsNot Nothing Then
            ' For PART with a birth measure already placed in the current record, this measure is
            ' appended to the list instead, so both are kept.
            If birthAnthro Is Nothing AndAlso _HIEType.Equals(CType(EnumHIETypes.HealthInformationExchange_BWANTHRO_PART, Byte)) Then

                With participant.CurrentAnthro
                    If .isNew Then
                        .CollectedDt = New DateTimeOffset(nonBirthAnthro.CollectedDt.Value.Date.Add(Date.Now.TimeOfDay()))
                        .WeightLBS = nonBirthAnthro.WeightLBS
                        .HeightInches = nonBirthAnthro.HeightInches

                        If checkAnthro Then
                            .CircumferenceInches = nonBirthAnthro.CircumferenceInches
                        Else
                            .CircumferenceInches = Nothing
                        End If

                        .BirthMeasureIn = nonBirthAnthro.BirthMeasureIn
                    End If
                End With
            Else
                nonBirthAnthro.Part_ID = participant.ID
                nonBirthAnthro.RecordedDt = DateTimeOffset.Now
                nonBirthAnthro.CollectedDt = New DateTimeOffset(nonBirthAnthro.CollectedDt.Value.Date.Add(Date.Now.TimeOfDay()))
                If checkAnthro Then
                    nonBirthAnthro.CircumferenceInches = nonBirthAnthro.CircumferenceInches
                Else
                    nonBirthAnthro.CircumferenceInches = Nothing
                End If

                participant.cAnthroList.Add(nonBirthAnthro)
            End If
        End If

        If _bws.Count > 0 Then
            ' The types swap relative to the anthro blocks: HPART fills the current bloodwork
            ' record, and PART appends a new one.
            If _HIEType.Equals(CType(EnumHIETypes.HealthInformationExchange_BWANTHRO_HPART, Byte)) Then
                With participant.CurrentBloodWork
                    If .isNew Then
                        .BloodWorkTakenIn = True
                        .CollectionDt = New DateTimeOffset(_bws.Item(0).CollectionDt.Value.Date.Add(Date.Now.TimeOfDay()))
                        .Hemoglobin = _bws.Item(0).Hemoglobin
                        .Hematocrit = _bws.Item(0).Hematocrit

                        ' The lead level is kept only when collection was less than a year before
                        ' today. For example, a sample from eleven months ago keeps it and sets
                        ' the tested-in-last-year code, while one from thirteen months ago clears
                        ' all three lead fields. A missing lead level clears them too.
                        If _bws.Item(0).LeadLevel IsNot Nothing Then
                            If .CollectionDt.Value.Date.AddYears(1) > Date.Now.Date Then
                                .LeadLevel = _bws.Item(0).LeadLevel
                                .LeadTestinLastYearCd = "YES".AssignCode()

                                ' The high-lead code is set at a level of 5 or more, so 5.0 sets
                                ' it. For 4.9 the code is left as it was.
                                If .LeadLevel.Value >= 5D Then
                                    .LeadLevelHighCd = "YES".AssignCode()
                                End If
                            Else
                                .LeadLevel = Nothing
                                .LeadLevelHighCd = Nothing
                                .LeadTestinLastYearCd = Nothing
                            End If
                        Else
                            .LeadLevel = Nothing
                            .LeadLevelHighCd = Nothing
                            .LeadTestinLastYearCd = Nothing
                        End If


                    End If
                End With
            Else
                ' Applies the same date and lead rules as above to the temporary record itself
                ' before it is added.
                With _bws.Item(0)
                    .Part_ID = participant.ID
                    .RecordedDt = DateTimeOffset.Now
                    .CollectionDt = New DateTimeOffset(.CollectionDt.Value.Date.Add(Date.Now.TimeOfDay()))

                    If .LeadLevel IsNot Nothing Then
                        If .CollectionDt.Value.Date.AddYears(1) > Date.Now.Date Then
                            .LeadLevel = _bws.Item(0).LeadLevel
                            .LeadTestinLastYearCd = "YES".AssignCode()

                            If .LeadLevel.Value >= 5D Then
                                .LeadLevelHighCd = "YES".AssignCode()
                            End If
                        Else
                            .LeadLevel = Nothing
                            .LeadLevelHighCd = Nothing
                            .LeadTestinLastYearCd = Nothing
                        End If
                    Else
                        .LeadLevel = Nothing
                        .LeadLevelHighCd = Nothing
                        .LeadTestinLastYearCd = Nothing
                    End If
                End With

                ' Only the first temporary bloodwork record is appended; any further kept
                ' bloodwork records are not.
                participant.cBloodWorkList.Add(_bws.Item(0))

            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared by both bloodwork/anthro types. The concrete event args class decides which list is
    ''' touched, and other argument classes change nothing.
    ''' </summary>
    Private Sub HandleBWAndAnthro(args As HIEEventArgs)
        If TypeOf (args) Is HIEAnthroEventArgs Then
            Dim re As HIEAnthroEventArgs = args
            Dim found As cAnthro = _anthros.Find(Function(p) p.ID.Equals(re.Id))

            ' Add only inserts an ID not yet kept, and any other action only removes an ID already
            ' kept, so repeating a check or an uncheck of the same row changes nothing.
            If found Is Nothing Then
                If args.Action = EnumHIEValidationAction.Add Then
                    _anthros.Add(New cAnthro With
                                    {.ID = re.Id,
                                     .BirthMeasureIn = re.BirthIn,
                                     .CollectedDt = re.CollectedDate,
                                     .HeightInches = re.Height,
                                     .WeightLBS = re.Weight,
                                     .CircumferenceInches = re.HeadCircumference})
                End If
            Else
                If args.Action <> EnumHIEValidationAction.Add Then
                    _anthros.Remove(found)
                End If
            End If
        ElseIf TypeOf (args) Is HIEBloodEventArgs Then
            Dim re As HIEBloodEventArgs = args
            Dim found As cBloodWork = _bws.Find(Function(p) p.ID.Equals(re.Id))

            If found Is Nothing Then
                If args.Action = EnumHIEValidationAction.Add Then
                    ' Bloodwork built from the exchange takes the clinic's altitude code and an
                    ' empty packs-per-day code. Reading ClinicAltitudeCd here may trigger the
                    ' clinic lookup.
                    _bws.Add(New cBloodWork With
                                {
                                    .ID = re.Id,
                                    .BloodWorkTakenIn = True,
                                    .AltitudeCd = ClinicAltitudeCd,
                                    .PacksPerDayCd = String.Empty,
                                    .Hematocrit = re.Hematocrit,
                                    .CollectionDt = re.CollectedDate,
                                    .Hemoglobin = re.Hemoglobin,
                                    .LeadLevel = re.LeadLevel})
                End If
            Else
                If args.Action <> EnumHIEValidationAction.Add Then
                    _bws.Remove(found)
                End If
            End If
        End If
    End Sub

#End Region

#Region "Public: Methods"

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()

        ' Clearing first means records kept during an earlier showing of the view are not carried
        ' into this one.
        _anthros.Clear()
        _bws.Clear()
        _interviews.Clear()
        _pregnancies.Clear()
        _medDocs.Clear()

        Dim HIEDataSingle As DataTable = Nothing
        Dim HIEData As Tuple(Of DataTable, DataTable, DataTable) = Nothing
        Dim HIEDate As Tuple(Of Date, Date) = Nothing
        Dim HIEDateSingle As Date

        ' The work item item is converted to a byte. The two bloodwork/anthro types store tuples
        ' under "HIEData" and "HIEDate", while all other types store a single table and a single
        ' date.
        _HIEType = WorkItem.RootWorkItem.Items("HIEType")
        If _HIEType.Equals(CType(EnumHIETypes.HealthInformationExchange_BWANTHRO_PART, Byte)) _
                OrElse _HIEType.Equals(CType(EnumHIETypes.HealthInformationExchange_BWANTHRO_HPART, Byte)) Then

            HIEData = WorkItem.RootWorkItem.Items("HIEData")
            HIEDate = WorkItem.RootWorkItem.Items("HIEDate")
        Else
            HIEDataSingle = WorkItem.RootWorkItem.Items("HIEData")
            HIEDateSingle = WorkItem.RootWorkItem.Items("HIEDate")
        End If

        ' Types not listed here show nothing. Both bloodwork/anthro types pass the same three
        ' tables and two dates to the view.
        Select Case _HIEType
            Case EnumHIETypes.HealthInformationExchange_BWANTHRO_PART
                Me.View.DisplayAnthroAndBloodwork(HIEData.Item1, HIEDate.Item1, HIEData.Item2, HIEDate.Item2, HIEData.Item3)
            Case EnumHIETypes.HealthInformationExchange_BWANTHRO_HPART
                Me.View.DisplayAnthroAndBloodwork(HIEData.Item1, HIEDate.Item1, HIEData.Item2, HIEDate.Item2, HIEData.Item3)
            Case EnumHIETypes.HealthInformationExchange_PROGNANCY
                Me.View.DisplayPregnancy(HIEDateSingle, HIEDataSingle)
            Case EnumHIETypes.HealthInformationExchange_INTPARENT, EnumHIETypes.HealthInformationExchange_INTCHILD
                Me.View.DisplayInterview(HIEDateSingle, HIEDataSingle)
            Case EnumHIETypes.HealthInformationExchange_RX
                ' The prescription documentation object is read only for this type and is needed
                ' later by FinalizeTempRecords.
                _medDoc = WorkItem.RootWorkItem.Items("RxForMedDoc")

                Me.View.DisplayMedDoc(HIEDateSingle, HIEDataSingle)
        End Select
    End Sub

    ''' <summary>
    ''' Called by the view when a row is checked or unchecked. The args are cast to the class that
    ''' matches the current type, so the view must send that event args class or the cast fails.
    ''' </summary>
    Public Sub AddRemoveTempRecord(args As HIEEventArgs)

        Select Case _HIEType
            Case EnumHIETypes.HealthInformationExchange_PROGNANCY
                Dim pregArgs As HIEPregEventArgs = args
                Dim foundpreg As cPregnancy = _pregnancies.Find(Function(p) p.ID.Equals(pregArgs.Id))

                If foundpreg Is Nothing Then
                    If pregArgs.Action = EnumHIEValidationAction.Add Then
                        _pregnancies.Add(New cPregnancy With
                                             {.ID = pregArgs.Id,
                                              .ExpectedDeliveryDt = pregArgs.ExpectedDeliveryDate,
                                              .EffectiveDt = pregArgs.CollectedDate})
                    End If
                Else
                    If pregArgs.Action <> EnumHIEValidationAction.Add Then
                        _pregnancies.Remove(foundpreg)
                    End If
                End If
            Case EnumHIETypes.HealthInformationExchange_INTPARENT, EnumHIETypes.HealthInformationExchange_INTCHILD
                Dim eargs As HIEInterviewEventArgs = args
                Dim foundInterview As InterviewEvaluation
                ' Parent-type interviews are kept as cInterviewInfant and child-type ones as
                ' cInterviewChild, matching the class FinalizeTempRecords later casts each record
                ' to.
                If _HIEType.Equals(CType(EnumHIETypes.HealthInformationExchange_INTPARENT, Byte)) Then
                    foundInterview = _interviews.Find(Function(p As cInterviewInfant) p.ID.Equals(eargs.Id))
                Else
                    foundInterview = _interviews.Find(Function(p As cInterviewChild) p.ID.Equals(eargs.Id))
                End If

                If foundInterview Is Nothing Then
                    If eargs.Action = EnumHIEValidationAction.Add Then
                        If _HIEType.Equals(CType(EnumHIETypes.HealthInformationExchange_INTPARENT, Byte)) Then
                            _interviews.Add(New cInterviewInfant With
                                                {.ID = eargs.Id,
                                                 .DtaPNr = eargs.DTaP})
                        Else
                            _interviews.Add(New cInterviewChild With
                                                {.ID = eargs.Id,
                                                 .DtaPNr = eargs.DTaP})
                        End If
                    End If
                Else
                    If eargs.Action <> EnumHIEValidationAction.Add Then
                        _interviews.Remove(foundInterview)
                    End If
                End If
            Case EnumHIETypes.HealthInformationExchange_BWANTHRO_HPART
                HandleBWAndAnthro(args)
            Case EnumHIETypes.HealthInformationExchange_BWANTHRO_PART
                HandleBWAndAnthro(args)
            Case EnumHIETypes.HealthInformationExchange_RX
                Dim medDocArgs As HIEMedDocEventArgs = args
                Dim found As cMedicalDocumentation = _medDocs.Find(Function(p) p.ID.Equals(medDocArgs.Id))

                If found Is Nothing Then
                    If medDocArgs.Action = EnumHIEValidationAction.Add Then
                        _medDocs.Add(New cMedicalDocumentation With
                                    {
                                        .ID = medDocArgs.Id,
                                        .SpclForRenewDt = medDocArgs.RxExpirationDate,
                                        .ApprovedByNm = medDocArgs.ApprovedBy,
                                        .PrescribingAuthNm = medDocArgs.Authority,
                                        .MedicalDiagnosis = medDocArgs.MedicalDiagnosis,
                                        .MedicalDetail = medDocArgs.AdditionalDetails
                                    })
                    End If
                Else
                    If medDocArgs.Action <> EnumHIEValidationAction.Add Then
                        _medDocs.Remove(found)
                    End If
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Writes kept records into the current participant taken from the data-module service. An
    ''' empty list for the current type changes nothing, and only the first kept pregnancy,
    ''' interview or prescription is used.
    ''' </summary>
    Public Sub FinalizeTempRecords()
        Dim currentPart As cParticipant = WorkItem.Services.Get(Of IClinicServicesDataModuleService).CurrentParticipant

        Select Case _HIEType
            Case EnumHIETypes.HealthInformationExchange_PROGNANCY
                If _pregnancies.Count > 0 Then
                    With currentPart.LatestPregnancyRecord
                        ' Only the expected delivery date moves to the latest pregnancy, using the
                        ' exchange day with the current time; the effective date kept from the
                        ' exchange is not copied.
                        .ExpectedDeliveryDt = New DateTimeOffset(_pregnancies.Item(0).ExpectedDeliveryDt.Value.Date.Add(Date.Now.TimeOfDay()))
                    End With
                End If
            Case EnumHIETypes.HealthInformationExchange_BWANTHRO_PART
                FinalizeAnthroAndBWRecords(currentPart)
            Case EnumHIETypes.HealthInformationExchange_BWANTHRO_HPART
                FinalizeAnthroAndBWRecords(currentPart)
            Case EnumHIETypes.HealthInformationExchange_INTPARENT
                If _interviews.Count > 0 Then
                    With currentPart.CurrentInterviewInfant
                        .DtaPNr = CType(_interviews.Item(0), cInterviewInfant).DtaPNr
                        ' Marks the interview as sourced from the exchange and sets the
                        ' shot-record flags along with the DTaP value.
                        .HealthCareProvider = "Health Information Exchange"
                        .HealthCareProviderIn = True
                        .ShotRecordDiscussIn = True
                        .ShotRecordViewIn = True
                    End With
                End If
            Case EnumHIETypes.HealthInformationExchange_INTCHILD
                If _interviews.Count > 0 Then
                    With currentPart.CurrentInterviewChild
                        .DtaPNr = CType(_interviews.Item(0), cInterviewChild).DtaPNr
                        .HealthCareProvider = "Health Information Exchange"
                        .HealthCareProviderIn = True
                        .ShotRecordDiscussIn = True
                        .ShotRecordViewIn = True
                    End With
                End If
            Case EnumHIETypes.HealthInformationExchange_RX
                If _medDocs.Count > 0 Then
                    ' Changes go into the object read under "RxForMedDoc" rather than into the
                    ' participant. The renewal date keeps the exchange day with the current time,
                    ' and its date-only copy is derived from that result.
                    With _medDoc
                        .SpclForRenewDt = New DateTimeOffset(_medDocs.Item(0).SpclForRenewDt.Value.Date.Add(Date.Now.TimeOfDay()))
                        .SpclForRenewDtDate = .SpclForRenewDt.GetDateOnly()
                        .ApprovedByNm = _medDocs.Item(0).ApprovedByNm
                        .MedicalDiagnosis = _medDocs.Item(0).MedicalDiagnosis
                        .PrescribingAuthNm = _medDocs.Item(0).PrescribingAuthNm
                        .MedicalDetail = _medDocs.Item(0).MedicalDetail
                    End With
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The view is closed and disposed before the presenter disposes itself.
    ''' </summary>
    Public Sub OnCloseView()
        Me.CloseView()

        If TypeOf (Me.View) Is IDisposable Then
            CType(Me.View, IDisposable).Dispose()
        End If

        Me.Dispose()
    End Sub

#End Region

End Class
