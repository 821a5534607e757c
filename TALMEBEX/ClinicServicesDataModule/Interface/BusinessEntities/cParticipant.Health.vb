Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The participant's health and nutrition members: the current measurement, blood work,
    ''' pregnancy, interviews and risk assessment; weight gain and weeks of gestation; gestation at
    ''' birth and the age adjusted for it; breastfeeding; the growth percentiles by the age they
    ''' were measured at.
    ''' </summary>
    Partial Public Class cParticipant

        ''' <summary>
        ''' Gestation (in days) from which a birth is at term: 37 weeks.
        ''' </summary>
        Public Const TermGestationDays As Integer = 259

        ''' <summary>
        ''' Age (in months) up to which the age is adjusted for a preterm birth.
        ''' </summary>
        Public Const AdjustedAgeMonths As Integer = 24

#Region "Current records"

        ''' <summary>
        ''' The current measurement: the one being entered (IsNew), else the latest RecordedDt
        ''' (the later in the list on a tie); Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentAnthro() As cAnthro
            Get
                Return RecordOrder.Newest(cAnthroList, Function(record) record.RecordedDt)
            End Get
        End Property

        ''' <summary>
        ''' The current blood work: the one being entered (IsNew), else the latest RecordedDt;
        ''' Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentBloodWork() As cBloodWork
            Get
                Return RecordOrder.Newest(cBloodWorkList, Function(record) record.RecordedDt)
            End Get
        End Property

        ''' <summary>
        ''' The current infant interview: the one being entered (IsNew), else the latest
        ''' RecordedDt; Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentInterviewInfant() As cInterviewInfant
            Get
                Return RecordOrder.Newest(cInterviewInfantList, Function(record) record.RecordedDt)
            End Get
        End Property

        ''' <summary>
        ''' The current child interview: the one being entered (IsNew), else the latest
        ''' RecordedDt; Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentInterviewChild() As cInterviewChild
            Get
                Return RecordOrder.Newest(cInterviewChildList, Function(record) record.RecordedDt)
            End Get
        End Property

        ''' <summary>
        ''' The current pregnant interview: the one being entered (IsNew), else the latest
        ''' RecordedDt; Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentInterviewPregnant() As cInterviewPregnant
            Get
                Return RecordOrder.Newest(cInterviewPregnantList, Function(record) record.RecordedDt)
            End Get
        End Property

        ''' <summary>
        ''' The current postpartum or breastfeeding interview: the one being entered (IsNew), else
        ''' the latest RecordedDt; Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentInterviewPPBF() As cInterviewPPBF
            Get
                Return RecordOrder.Newest(cInterviewPPBFList, Function(record) record.RecordedDt)
            End Get
        End Property

        ''' <summary>
        ''' The current risk assessment: the one being entered (IsNew), else the latest
        ''' RecordedDt; Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentRiskHeader() As cRiskHeader
            Get
                Return RecordOrder.Newest(cRiskHeaderList, Function(record) record.RecordedDt)
            End Get
        End Property

        ''' <summary>
        ''' The newest pregnancy record, ended or not: the one being entered (IsNew), else the
        ''' latest InsertDt; Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property LatestPregnancyRecord() As cPregnancy
            Get
                Return RecordOrder.Newest(cPregnancyList, Function(record) record.InsertDt)
            End Get
        End Property

        ''' <summary>
        ''' The pregnancy in progress: the newest pregnancy record while it has no delivery date;
        ''' Nothing when there is none or the newest has ended.
        ''' </summary>
        Public ReadOnly Property CurrentPregnancy() As cPregnancy
            Get
                Dim latest As cPregnancy = LatestPregnancyRecord
                If latest Is Nothing OrElse latest.DeliveryDate.HasValue Then
                    Return Nothing
                End If
                Return latest
            End Get
        End Property

        ''' <summary>
        ''' "Yes" when a risk of the current risk assessment was a high risk when assessed, else
        ''' "No" (also with no risk assessment).
        ''' </summary>
        Public ReadOnly Property IsHighRiskYesNo() As String
            Get
                Dim header As cRiskHeader = CurrentRiskHeader
                If header IsNot Nothing AndAlso header.cRiskDetList.Any(Function(risk) risk IsNot Nothing AndAlso risk.HighRiskIn) Then
                    Return "Yes"
                End If
                Return "No"
            End Get
        End Property

#End Region

#Region "Pregnancy"

        ''' <summary>
        ''' Weeks of gestation today of the pregnancy in progress, as weeks and sevenths ("24 3/7");
        ''' an empty string with no pregnancy in progress or no date to count from.
        ''' </summary>
        Public ReadOnly Property WeeksGestationString() As String
            Get
                Dim pregnancy As cPregnancy = CurrentPregnancy
                If pregnancy Is Nothing Then
                    Return String.Empty
                End If
                Return cPregnancy.FormatWeeksGestation(pregnancy.WeeksGestation(Date.Today))
            End Get
        End Property

        ''' <summary>
        ''' The expected delivery date of the pregnancy in progress as MM/dd/yyyy; an empty string
        ''' when there is none.
        ''' </summary>
        Public ReadOnly Property ExpectedDeliveryDateString() As String
            Get
                Dim pregnancy As cPregnancy = CurrentPregnancy
                If pregnancy Is Nothing OrElse Not pregnancy.ExpectedDeliveryDate.HasValue Then
                    Return String.Empty
                End If
                Return pregnancy.ExpectedDeliveryDate.Value.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property

        ''' <summary>
        ''' Pounds gained so far in the pregnancy in progress: the latest weight measured since the
        ''' pregnancy began, less the pre-pregnancy weight. Nothing with no pregnancy in progress,
        ''' no pre-pregnancy weight, no start date or no weight measured since.
        ''' </summary>
        Public ReadOnly Property WeightGainInLBs() As Decimal?
            Get
                Return WeightGainDuring(CurrentPregnancy, Date.Today)
            End Get
        End Property

        ''' <summary>
        ''' Pounds gained in the last pregnancy, once it has ended: the latest weight measured
        ''' from its start to its delivery date, less the pre-pregnancy weight. Nothing while the
        ''' newest pregnancy has not ended, or without those weights.
        ''' </summary>
        Public ReadOnly Property WeightGainInLBsPP() As Decimal?
            Get
                Dim latest As cPregnancy = LatestPregnancyRecord
                If latest Is Nothing OrElse Not latest.DeliveryDate.HasValue Then
                    Return Nothing
                End If
                Return WeightGainDuring(latest, latest.DeliveryDate.Value)
            End Get
        End Property

        Private Function WeightGainDuring(ByVal pregnancy As cPregnancy, ByVal untilDay As Date) As Decimal?
            If pregnancy Is Nothing OrElse Not pregnancy.PrepregnancyWtLB.HasValue Then
                Return Nothing
            End If
            Dim start As Date? = pregnancy.PregnancyStartDate
            If Not start.HasValue Then
                Return Nothing
            End If
            Dim latest As cAnthro = Nothing
            For Each anthro As cAnthro In cAnthroList
                If anthro Is Nothing OrElse Not anthro.WeightLBS.HasValue Then
                    Continue For
                End If
                If anthro.MeasuredOn < start.Value OrElse anthro.MeasuredOn > untilDay.Date Then
                    Continue For
                End If
                If latest Is Nothing OrElse anthro.MeasuredOn > latest.MeasuredOn OrElse
                        (anthro.MeasuredOn = latest.MeasuredOn AndAlso anthro.RecordedDt >= latest.RecordedDt) Then
                    latest = anthro
                End If
            Next
            If latest Is Nothing Then
                Return Nothing
            End If
            Return latest.WeightLBS.Value - pregnancy.PrepregnancyWtLB.Value
        End Function

#End Region

#Region "Gestation at birth"

        ''' <summary>
        ''' The member's birth date as entered (BirthDtDate), else the date of BirthDt; Nothing
        ''' when unknown or the record is not linked to its member.
        ''' </summary>
        Private ReadOnly Property BornOn() As Date?
            Get
                If FamilyMember Is Nothing Then
                    Return Nothing
                End If
                If FamilyMember.BirthDtDate.HasValue Then
                    Return FamilyMember.BirthDtDate.Value.Date
                End If
                If FamilyMember.BirthDt.HasValue Then
                    Return FamilyMember.BirthDt.Value.Date
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The first measurement marked as taken at birth; Nothing when there is none.
        ''' </summary>
        Private ReadOnly Property BirthMeasurement() As cAnthro
            Get
                Return cAnthroList.FirstOrDefault(Function(anthro) anthro IsNot Nothing AndAlso anthro.BirthMeasureIn)
            End Get
        End Property

        ''' <summary>
        ''' The pregnancy this participant was born of: of the mother's (MomPart_ID) pregnancies
        ''' whose infants include this member, the latest inserted; else such a pregnancy of any
        ''' participant of the family. Nothing when there is none or the record is not linked to
        ''' its family.
        ''' </summary>
        Private Function BirthPregnancy() As cPregnancy
            If FamilyMember Is Nothing OrElse FamilyMember.Family Is Nothing Then
                Return Nothing
            End If
            Dim memberID As Guid = If(FMem_ID <> Guid.Empty, FMem_ID, FamilyMember.ID)
            Dim participants As List(Of cParticipant) = FamilyMember.Family.cFamilyMemberList _
                .SelectMany(Function(member) member.cParticipantList).ToList()
            Dim mothers As List(Of cParticipant) = participants _
                .Where(Function(participant) MomPart_ID.HasValue AndAlso participant.ID = MomPart_ID.Value).ToList()
            Dim result As cPregnancy = LatestPregnancyWithInfant(mothers, memberID)
            If result Is Nothing Then
                result = LatestPregnancyWithInfant(participants, memberID)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Of the pregnancies of participants whose infants include memberID, the latest
        ''' inserted; Nothing when there is none.
        ''' </summary>
        Private Shared Function LatestPregnancyWithInfant(ByVal participants As IEnumerable(Of cParticipant), ByVal memberID As Guid) As cPregnancy
            Dim pregnancies As IEnumerable(Of cPregnancy) = participants _
                .SelectMany(Function(participant) participant.cPregnancyList) _
                .Where(Function(pregnancy) pregnancy IsNot Nothing AndAlso pregnancy.HasInfant(memberID))
            Return RecordOrder.Newest(pregnancies, Function(pregnancy) pregnancy.InsertDt)
        End Function

        ''' <summary>
        ''' Days of gestation at birth: from the start of pregnancy (of the given pregnancy record,
        ''' else the one this participant was born of; else 280 days before the participant's own
        ''' expected birth date) to the birth date. Nothing when no birth date or start is known,
        ''' or the birth is before the start.
        ''' </summary>
        Private Function GestationAtBirthDays(ByVal pregnancy As cPregnancy) As Integer?
            Dim born As Date? = BornOn
            If Not born.HasValue Then
                Return Nothing
            End If
            Dim record As cPregnancy = If(pregnancy, BirthPregnancy())
            Dim start As Date? = Nothing
            If record IsNot Nothing Then
                start = record.PregnancyStartDate
            End If
            If Not start.HasValue Then
                Dim expected As Date? = Nothing
                If ExpectedBirthDt.HasValue Then
                    expected = ExpectedBirthDt.Value.Date
                ElseIf ExpectedBirthDtDate.HasValue Then
                    expected = ExpectedBirthDtDate.Value.Date
                End If
                If expected.HasValue Then
                    start = expected.Value.AddDays(-cPregnancy.FullTermDays)
                End If
            End If
            If Not start.HasValue OrElse born.Value < start.Value Then
                Return Nothing
            End If
            Return (born.Value - start.Value).Days
        End Function

        ''' <summary>
        ''' Weeks of gestation at birth (whole weeks plus days in tenths, 38.3 for 38 weeks 3
        ''' days), counted from the start of pregnancy of pregnancy, or, given Nothing, of the
        ''' pregnancy this participant was born of, else from the participant's own expected birth
        ''' date. When none of them is known: the weeks recorded on the birth measurement, else 40
        ''' (born on the expected date).
        ''' </summary>
        Public Function CalcWksGestBasedOnPregRecord(ByVal pregnancy As cPregnancy) As Decimal
            Dim days As Integer? = GestationAtBirthDays(pregnancy)
            If days.HasValue Then
                Return cPregnancy.ToWeeksGestation(days.Value)
            End If
            Dim measurement As cAnthro = BirthMeasurement
            If measurement IsNot Nothing AndAlso measurement.WeeksGestationNr.HasValue Then
                Return measurement.WeeksGestationNr.Value
            End If
            Return cPregnancy.ToWeeksGestation(cPregnancy.FullTermDays)
        End Function

        ''' <summary>
        ''' The age adjusted for a preterm birth (gestation under 37 weeks, worked out as in
        ''' CalcWksGestBasedOnPregRecord, else from the birth measurement), while the participant
        ''' is under 24 months: the age counted from the date birth was expected, as an infant's
        ''' age under 12 adjusted months and a child's age after; before that date, the weeks of
        ''' gestation reached ("35 2/7 weeks"). An empty string for a term birth, from 24 months,
        ''' or when the gestation or birth date is unknown.
        ''' </summary>
        Public ReadOnly Property GAAge() As String
            Get
                Dim born As Date? = BornOn
                If Not born.HasValue OrElse AgeInMonths >= AdjustedAgeMonths Then
                    Return String.Empty
                End If
                Dim days As Integer? = GestationAtBirthDays(Nothing)
                If Not days.HasValue Then
                    Dim measurement As cAnthro = BirthMeasurement
                    If measurement IsNot Nothing AndAlso measurement.WeeksGestationNr.HasValue Then
                        days = cPregnancy.GestationDays(measurement.WeeksGestationNr.Value)
                    End If
                End If
                If Not days.HasValue OrElse days.Value >= TermGestationDays Then
                    Return String.Empty
                End If
                Dim expected As Date = born.Value.AddDays(cPregnancy.FullTermDays - days.Value)
                If Date.Today < expected Then
                    Dim reached As Integer = cPregnancy.FullTermDays - (expected - Date.Today).Days
                    Return cPregnancy.FormatWeeksGestation(cPregnancy.ToWeeksGestation(reached)) & " weeks"
                End If
                If CalculateAgeInMonths(expected, Date.Today) < 12 Then
                    Return AgeForInfant(expected)
                End If
                Return AgeForChild(expected)
            End Get
        End Property

#End Region

#Region "Breastfeeding"

        ''' <summary>
        ''' The breastfeeding status (code type 34) known last: of the breastfeeding history
        ''' records and the infant and child interviews that carry one, the one from the latest
        ''' day (a history record's StartDate, an interview's RecordedDt), an interview before a
        ''' history record of the same day; Nothing when none carries a status.
        ''' </summary>
        Private Function LatestBreastfeedingStatusCd() As String
            Dim found As Boolean = False
            Dim latestDay As Date
            Dim status As String = Nothing
            For Each record As cBreastfeeding In cBreastfeedingList
                If record Is Nothing OrElse String.IsNullOrWhiteSpace(record.BreastfeedingStatusCd) Then
                    Continue For
                End If
                If Not found OrElse record.StatusFrom >= latestDay Then
                    found = True
                    latestDay = record.StatusFrom
                    status = record.BreastfeedingStatusCd
                End If
            Next
            Dim interviews As New List(Of KeyValuePair(Of Date, String))
            interviews.AddRange(cInterviewInfantList.Where(Function(interview) interview IsNot Nothing) _
                .Select(Function(interview) New KeyValuePair(Of Date, String)(interview.RecordedDt.Date, interview.BFActionCd)))
            interviews.AddRange(cInterviewChildList.Where(Function(interview) interview IsNot Nothing) _
                .Select(Function(interview) New KeyValuePair(Of Date, String)(interview.RecordedDt.Date, interview.BFActionCd)))
            For Each interview As KeyValuePair(Of Date, String) In interviews
                If String.IsNullOrWhiteSpace(interview.Value) Then
                    Continue For
                End If
                If Not found OrElse interview.Key >= latestDay Then
                    found = True
                    latestDay = interview.Key
                    status = interview.Value
                End If
            Next
            Return status
        End Function

        ''' <summary>
        ''' True for an infant whose latest breastfeeding status is FULL, MOST or SOME.
        ''' </summary>
        Public ReadOnly Property IsBreastfeedingInfant() As Boolean
            Get
                Return IsInfant AndAlso cBreastfeeding.IsBreastfedStatus(LatestBreastfeedingStatusCd())
            End Get
        End Property

        ''' <summary>
        ''' True for a child whose latest breastfeeding status is FULL, MOST or SOME.
        ''' </summary>
        Public ReadOnly Property IsBreastfeedingChild() As Boolean
            Get
                Return IsChild AndAlso cBreastfeeding.IsBreastfedStatus(LatestBreastfeedingStatusCd())
            End Get
        End Property

#End Region

#Region "Growth percentiles by age at measurement"

        ''' <summary>
        ''' Weight-for-age percentiles of measurements taken in the first year.
        ''' </summary>
        Public ReadOnly Property InfantWeightAges() As ClientList(Of Custom.WeightAge)
            Get
                Return MeasuredAtAge(WeightAges, 0, 12)
            End Get
        End Property

        ''' <summary>
        ''' Head-circumference-for-age percentiles of measurements taken in the first year.
        ''' </summary>
        Public ReadOnly Property InfHead2PiRAges() As ClientList(Of Custom.Head2PiRAge)
            Get
                Return MeasuredAtAge(Head2PiRAges, 0, 12)
            End Get
        End Property

        ''' <summary>
        ''' Length-for-age percentiles of measurements taken in the first year.
        ''' </summary>
        Public ReadOnly Property InfHeightAges() As ClientList(Of Custom.HeightAge)
            Get
                Return MeasuredAtAge(HeightAges, 0, 12)
            End Get
        End Property

        ''' <summary>
        ''' Weight-for-length percentiles of measurements taken in the first year.
        ''' </summary>
        Public ReadOnly Property InfWeightHeights() As ClientList(Of Custom.WeightHeight)
            Get
                Return MeasuredAtAge(WeightHeights, 0, 12)
            End Get
        End Property

        ''' <summary>
        ''' Weight-for-age percentiles of measurements taken from 12 months on.
        ''' </summary>
        Public ReadOnly Property ChildWeightAges() As ClientList(Of Custom.WeightAge)
            Get
                Return MeasuredAtAge(WeightAges, 12, Integer.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' Length- or stature-for-age percentiles of measurements taken from 12 months on.
        ''' </summary>
        Public ReadOnly Property ChildHeightAges() As ClientList(Of Custom.HeightAge)
            Get
                Return MeasuredAtAge(HeightAges, 12, Integer.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' BMI-for-age percentiles of measurements taken from 24 months on, where the BMI chart
        ''' begins.
        ''' </summary>
        Public ReadOnly Property ChildBMIAges() As ClientList(Of Custom.BMIAge)
            Get
                Return MeasuredAtAge(BMIAges, 24, Integer.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' Weight-for-stature percentiles: those of measurements taken from 24 months on, when
        ''' the child is measured standing.
        ''' </summary>
        Public ReadOnly Property Childweighttforstature() As ClientList(Of Custom.WeightHeight)
            Get
                Return MeasuredAtAge(WeightHeights, 24, Integer.MaxValue)
            End Get
        End Property

        ''' <summary>
        ''' A new list of the percentiles whose measurement was taken at an age of at least
        ''' fromMonths and under toMonths whole months. A percentile is dated by its CollectedDt,
        ''' else by its measurement's date (collected, else recorded); one with neither, and all of
        ''' them without a birth date, are left out.
        ''' </summary>
        Private Function MeasuredAtAge(Of T As Custom.GrowthPercentile)(ByVal percentiles As IEnumerable(Of T), ByVal fromMonths As Integer, ByVal toMonths As Integer) As ClientList(Of T)
            Dim result As New ClientList(Of T)
            Dim born As Date? = BornOn
            If Not born.HasValue Then
                Return result
            End If
            For Each percentile As T In percentiles
                If percentile Is Nothing Then
                    Continue For
                End If
                Dim measured As Date? = Nothing
                If percentile.CollectedDt.HasValue Then
                    measured = percentile.CollectedDt.Value.Date
                Else
                    Dim anthro As cAnthro = cAnthroList.FirstOrDefault(Function(record) record IsNot Nothing AndAlso record.ID = percentile.AnthroID)
                    If anthro IsNot Nothing Then
                        measured = anthro.MeasuredOn
                    End If
                End If
                If Not measured.HasValue OrElse measured.Value < born.Value Then
                    Continue For
                End If
                Dim months As Integer = CalculateAgeInMonths(born.Value, measured.Value)
                If months >= fromMonths AndAlso months < toMonths Then
                    result.Add(percentile)
                End If
            Next
            Return result
        End Function

#End Region

    End Class

End Namespace
