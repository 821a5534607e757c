Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The participant's identity, age, category, status, application, certification, income
    ''' family, EBT and foster members, worked out from its member (set by the constructor that
    ''' takes it, or by cBenefitFamily.LinkChildren) and from its own records.
    ''' </summary>
    Partial Public Class cParticipant

        Public Const InfantType As String = "I"
        Public Const ChildType As String = "C"
        Public Const PregnantType As String = "P"
        Public Const BreastfeedingType As String = "B"
        Public Const NotBreastfeedingType As String = "N"

        Public Const ActiveStatus As String = "A"
        Public Const TerminatedStatus As String = "T"
        Public Const DisqualifiedStatus As String = "D"

        ''' <summary>
        ''' Item type of a breast pump among the serialized inventory items issued.
        ''' </summary>
        Public Const BreastPumpItemType As String = "BPMP"

        Private _familyMember As cFamilyMember
        Private _displayCategory As String

        ''' <summary>
        ''' isNew True makes a new participant record of familyMember, with a new ID, marked new,
        ''' linked to the member.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal familyMember As cFamilyMember)
            MyBase.New(isNew)
            If familyMember IsNot Nothing Then
                FMem_ID = familyMember.ID
            End If
            _familyMember = familyMember
        End Sub

#Region "Identity"

        ''' <summary>
        ''' The member this participant record belongs to; Nothing until linked.
        ''' </summary>
        Public ReadOnly Property FamilyMember() As cFamilyMember
            Get
                Return _familyMember
            End Get
        End Property

        ''' <summary>
        ''' Links the record to its member, and its applications (with their certifications) to
        ''' the record.
        ''' </summary>
        Friend Sub LinkTo(ByVal familyMember As cFamilyMember)
            _familyMember = familyMember
            For Each application As cApplication In cApplicationList
                application.LinkTo(Me)
            Next
        End Sub

        ''' <summary>
        ''' The member's name; an empty string until the record is linked to its member.
        ''' </summary>
        Public ReadOnly Property FullNameFirstNameFirst() As String
            Get
                If _familyMember Is Nothing Then
                    Return String.Empty
                End If
                Return _familyMember.FullNameFirstNameFirst
            End Get
        End Property

        ''' <summary>
        ''' The member's middle name, as the dual participant search shows it; Nothing until the
        ''' record is linked to its member.
        ''' </summary>
        Public ReadOnly Property MiddleName() As String
            Get
                If _familyMember Is Nothing Then
                    Return Nothing
                End If
                Return _familyMember.MiddleName
            End Get
        End Property

        ''' <summary>
        ''' The member's birth date (as entered, else as stored); Nothing when unknown.
        ''' </summary>
        Public ReadOnly Property BirthDtDate() As Date?
            Get
                If _familyMember Is Nothing Then
                    Return Nothing
                End If
                Return _familyMember.DateOfBirth
            End Get
        End Property

        ''' <summary>
        ''' The birth date as MM/dd/yyyy; an empty string when unknown.
        ''' </summary>
        Public ReadOnly Property FormattedBirthDt() As String
            Get
                Dim born As Date? = BirthDtDate
                If Not born.HasValue Then
                    Return String.Empty
                End If
                Return born.Value.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property

        ''' <summary>
        ''' The time of the last change, in local time.
        ''' </summary>
        Public ReadOnly Property LocalModifiedDate() As Date?
            Get
                If ModifiedDt.HasValue Then
                    Return ModifiedDt.Value.LocalDateTime
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' The order of the copy lists: by name, then by birth date.
        ''' </summary>
        Public ReadOnly Property SortParticipantData() As String
            Get
                Dim born As Date? = BirthDtDate
                Return FullNameFirstNameFirst.ToUpperInvariant() & "|" & If(born.HasValue, born.Value.ToString("yyyyMMdd"), String.Empty)
            End Get
        End Property

        ''' <summary>
        ''' The category shown in the copy lists, as the screens set it (from Category or the
        ''' certification category) before they show the list.
        ''' </summary>
        Public Property DisplayCategory() As String
            Get
                Return _displayCategory
            End Get
            Set(ByVal value As String)
                _displayCategory = value
            End Set
        End Property

#End Region

#Region "Age"

        ''' <summary>
        ''' Whole days of age today; 0 without a birth date.
        ''' </summary>
        Public ReadOnly Property AgeInDays() As Integer
            Get
                Return AgeCalculator.Days(BirthDtDate, Date.Today)
            End Get
        End Property

        ''' <summary>
        ''' Whole months of age today; 0 without a birth date.
        ''' </summary>
        Public ReadOnly Property AgeInMonths() As Integer
            Get
                Return AgeCalculator.Months(BirthDtDate, Date.Today)
            End Get
        End Property

        ''' <summary>
        ''' Whole years of age today; 0 without a birth date.
        ''' </summary>
        Public ReadOnly Property AgeInYears() As Integer
            Get
                Return AgeCalculator.Years(BirthDtDate, Date.Today)
            End Get
        End Property

        ''' <summary>
        ''' Whole months from birthDate to asOf (0 when asOf is earlier).
        ''' </summary>
        Public Function CalculateAgeInMonths(ByVal birthDate As Date, ByVal asOf As Date) As Integer
            Return AgeCalculator.Months(birthDate, asOf)
        End Function

        ''' <summary>
        ''' The participant's age today as an infant's age: months and days.
        ''' </summary>
        Public Function AgeForInfant() As String
            Return FormatInfantAge(BirthDtDate, Date.Today)
        End Function

        ''' <summary>
        ''' The age today of someone born on birthDate, as an infant's age: months and days; an
        ''' empty string for Date.MinValue, which an empty date field gives.
        ''' </summary>
        Public Function AgeForInfant(ByVal birthDate As Date) As String
            Return FormatInfantAge(If(birthDate = Date.MinValue, CType(Nothing, Date?), birthDate), Date.Today)
        End Function

        ''' <summary>
        ''' The participant's age today as a child's age: years and months.
        ''' </summary>
        Public Function AgeForChild() As String
            Return FormatChildAge(BirthDtDate, Date.Today)
        End Function

        ''' <summary>
        ''' The age today of someone born on birthDate, as a child's age: years and months.
        ''' </summary>
        Public Function AgeForChild(ByVal birthDate As Date) As String
            Return FormatChildAge(birthDate, Date.Today)
        End Function

        ''' <summary>
        ''' The participant's age today in years.
        ''' </summary>
        Public Function AgeForAdult() As String
            Return FormatAdultAge(BirthDtDate, Date.Today)
        End Function

        ''' <summary>
        ''' The age at asOf of someone born on birthDate, in years.
        ''' </summary>
        Public Function AgeForAdult(ByVal birthDate As Date, ByVal asOf As Date) As String
            Return FormatAdultAge(birthDate, asOf)
        End Function

        ''' <summary>
        ''' "4 months 12 days": whole months, then the days since the last month day.
        ''' </summary>
        Friend Shared Function FormatInfantAge(ByVal birthDate As Date?, ByVal asOf As Date) As String
            If Not birthDate.HasValue Then
                Return String.Empty
            End If
            Dim months As Integer = AgeCalculator.Months(birthDate, asOf)
            Dim days As Integer = AgeCalculator.Days(birthDate.Value.AddMonths(months), asOf)
            Return Counted(months, "month") & " " & Counted(days, "day")
        End Function

        ''' <summary>
        ''' "3 years 4 months": whole years, then the months since the last birthday.
        ''' </summary>
        Friend Shared Function FormatChildAge(ByVal birthDate As Date?, ByVal asOf As Date) As String
            If Not birthDate.HasValue Then
                Return String.Empty
            End If
            Dim months As Integer = AgeCalculator.Months(birthDate, asOf)
            Return Counted(months \ 12, "year") & " " & Counted(months Mod 12, "month")
        End Function

        Friend Shared Function FormatAdultAge(ByVal birthDate As Date?, ByVal asOf As Date) As String
            If Not birthDate.HasValue Then
                Return String.Empty
            End If
            Return Counted(AgeCalculator.Years(birthDate, asOf), "year")
        End Function

        Private Shared Function Counted(ByVal count As Integer, ByVal unit As String) As String
            Return count.ToString() & " " & unit & If(count = 1, String.Empty, "s")
        End Function

#End Region

#Region "Category"

        ''' <summary>
        ''' The category in force today: of the category records effective by now, the one with
        ''' the latest EffectiveDt (the later in the list on a tie); Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentParticipantType() As cParticipantType
            Get
                Return GetLatestParticipantType(DateTimeOffset.Now)
            End Get
        End Property

        ''' <summary>
        ''' The category in force at asOf: of the category records effective by then, the one
        ''' with the latest EffectiveDt (the later in the list on a tie); Nothing when there is
        ''' none.
        ''' </summary>
        Public Function GetLatestParticipantType(ByVal asOf As DateTimeOffset) As cParticipantType
            Dim result As cParticipantType = Nothing
            For Each type As cParticipantType In cParticipantTypeList
                If type.EffectiveDt > asOf Then
                    Continue For
                End If
                If result Is Nothing OrElse type.EffectiveDt >= result.EffectiveDt Then
                    result = type
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' The category in force at the start of asOf's day or later that day; see the
        ''' DateTimeOffset overload.
        ''' </summary>
        Public Function GetLatestParticipantType(ByVal asOf As Date) As cParticipantType
            Return GetLatestParticipantType(New DateTimeOffset(asOf.Date.AddDays(1).AddTicks(-1)))
        End Function

        ''' <summary>
        ''' The current category code (I, C, P, B or N), trimmed and in capitals; an empty string
        ''' when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentParticipantTypeCd() As String
            Get
                Dim current As cParticipantType = CurrentParticipantType
                If current Is Nothing Then
                    Return String.Empty
                End If
                Return current.Category
            End Get
        End Property

        ''' <summary>
        ''' Adds to part a new category record of code typeCode, effective now, entered by staff
        ''' member staffPersonID.
        ''' </summary>
        Public Function CreateParticipantType(ByVal part As cParticipant, ByVal typeCode As String, ByVal staffPersonID As Guid) As cParticipantType
            Dim type As New cParticipantType(part.ID)
            type.ParticipantTypeCD = typeCode
            type.InsertStfpID = staffPersonID
            part.cParticipantTypeList.Add(type)
            Return type
        End Function

        ''' <summary>
        ''' The name of a category code: Infant, Child, Pregnant, Breastfeeding or Not
        ''' Breastfeeding; an empty string for any other code.
        ''' </summary>
        Public Shared Function CategoryName(ByVal typeCode As String) As String
            Select Case If(typeCode, String.Empty).Trim().ToUpperInvariant()
                Case InfantType
                    Return "Infant"
                Case ChildType
                    Return "Child"
                Case PregnantType
                    Return "Pregnant"
                Case BreastfeedingType
                    Return "Breastfeeding"
                Case NotBreastfeedingType
                    Return "Not Breastfeeding"
                Case Else
                    Return String.Empty
            End Select
        End Function

        ''' <summary>
        ''' The name of the current category; an empty string when there is none.
        ''' </summary>
        Public ReadOnly Property Category() As String
            Get
                Return CategoryName(CurrentParticipantTypeCd)
            End Get
        End Property

        ''' <summary>
        ''' The name of the category the participant was certified in for asOf: the category in
        ''' force when the certification covering asOf began. An empty string when no
        ''' certification covers asOf.
        ''' </summary>
        Public Function DisplayCertificationCategory(ByVal asOf As Date) As String
            Dim covering As cCertification = Nothing
            For Each application As cApplication In cApplicationList
                For Each certification As cCertification In application.cCertificationList
                    If certification.Covers(asOf) AndAlso (covering Is Nothing OrElse certification.StartDt >= covering.StartDt) Then
                        covering = certification
                    End If
                Next
            Next
            If covering Is Nothing Then
                Return String.Empty
            End If
            Dim type As cParticipantType = GetLatestParticipantType(covering.StartDt.Date)
            If type Is Nothing Then
                Return String.Empty
            End If
            Return CategoryName(type.ParticipantTypeCD)
        End Function

        Public ReadOnly Property IsInfant() As Boolean
            Get
                Return CurrentParticipantTypeCd = InfantType
            End Get
        End Property

        Public ReadOnly Property IsChild() As Boolean
            Get
                Return CurrentParticipantTypeCd = ChildType
            End Get
        End Property

        Public ReadOnly Property IsPregnant() As Boolean
            Get
                Return CurrentParticipantTypeCd = PregnantType
            End Get
        End Property

        Public ReadOnly Property IsBreastfeeding() As Boolean
            Get
                Return CurrentParticipantTypeCd = BreastfeedingType
            End Get
        End Property

        Public ReadOnly Property IsNotBreastfeeding() As Boolean
            Get
                Return CurrentParticipantTypeCd = NotBreastfeedingType
            End Get
        End Property

#End Region

#Region "Status and applications"

        ''' <summary>
        ''' The newest WIC status (latest RecordedDt over all applications, the later in the list
        ''' on a tie); Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property MostRecentParticipantStatus() As cParticipantStatus
            Get
                Return NewestStatus(False)
            End Get
        End Property

        Private Function NewestStatus(ByVal savedOnly As Boolean) As cParticipantStatus
            Dim result As cParticipantStatus = Nothing
            For Each application As cApplication In cApplicationList
                For Each status As cParticipantStatus In application.cParticipantStatusList
                    If savedOnly AndAlso status.IsNew Then
                        Continue For
                    End If
                    If result Is Nothing OrElse status.RecordedDt >= result.RecordedDt Then
                        result = status
                    End If
                Next
            Next
            Return result
        End Function

        Public ReadOnly Property IsActiveStatus() As Boolean
            Get
                Return HasStatus(MostRecentParticipantStatus, ActiveStatus)
            End Get
        End Property

        Public ReadOnly Property IsTerminatedStatus() As Boolean
            Get
                Return HasStatus(MostRecentParticipantStatus, TerminatedStatus)
            End Get
        End Property

        ''' <summary>
        ''' True when the newest saved status (not counting statuses added since loading, such as
        ''' the pending status of a new application) is D, disqualified.
        ''' </summary>
        Public ReadOnly Property IsDisqualifiedStatus() As Boolean
            Get
                Return HasStatus(NewestStatus(True), DisqualifiedStatus)
            End Get
        End Property

        Private Shared Function HasStatus(ByVal status As cParticipantStatus, ByVal code As String) As Boolean
            Return status IsNot Nothing AndAlso status.StatusCode = code
        End Function

        ''' <summary>
        ''' The newest application (latest ApplicationDt, the later in the list on a tie);
        ''' Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentApplication() As cApplication
            Get
                Dim result As cApplication = Nothing
                For Each application As cApplication In cApplicationList
                    If result Is Nothing OrElse application.ApplicationDt >= result.ApplicationDt Then
                        result = application
                    End If
                Next
                Return result
            End Get
        End Property

        Public ReadOnly Property IsVOCApplicationType() As Boolean
            Get
                Return CurrentApplication IsNot Nothing AndAlso CurrentApplication.IsVOC
            End Get
        End Property

        Public ReadOnly Property IsPreCertifiedApplicationType() As Boolean
            Get
                Return CurrentApplication IsNot Nothing AndAlso CurrentApplication.IsPreCertify
            End Get
        End Property

#End Region

#Region "Certifications"

        Private Function AllCertifications() As IEnumerable(Of cCertification)
            Return cApplicationList.SelectMany(Function(application) application.cCertificationList)
        End Function

        ''' <summary>
        ''' The certification in force today (today within its start and end dates), the latest
        ''' starting if several; Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property MostCurrentCertification() As cCertification
            Get
                Return Latest(AllCertifications().Where(Function(certification) certification.Covers(Date.Today)))
            End Get
        End Property

        ''' <summary>
        ''' The certification that starts latest (the later in the lists on a tie); Nothing when
        ''' there is none.
        ''' </summary>
        Public ReadOnly Property LatestCertification() As cCertification
            Get
                Return Latest(AllCertifications())
            End Get
        End Property

        Private Shared Function Latest(ByVal certifications As IEnumerable(Of cCertification)) As cCertification
            Dim result As cCertification = Nothing
            For Each certification As cCertification In certifications
                If result Is Nothing OrElse certification.StartDt >= result.StartDt Then
                    result = certification
                End If
            Next
            Return result
        End Function

        ''' <summary>
        ''' The newest termination of the certification in force today; Nothing when there is
        ''' none.
        ''' </summary>
        Public ReadOnly Property MostCurrentCertificationTermination() As cCertificationTermination
            Get
                Dim certification As cCertification = MostCurrentCertification
                If certification Is Nothing Then
                    Return Nothing
                End If
                Return certification.LatestTermination
            End Get
        End Property

        ''' <summary>
        ''' The newest termination of the latest certification; Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property LatestCertificationTermination() As cCertificationTermination
            Get
                Dim certification As cCertification = LatestCertification
                If certification Is Nothing Then
                    Return Nothing
                End If
                Return certification.LatestTermination
            End Get
        End Property

        ''' <summary>
        ''' The newest termination of any certification (latest TerminationDt); Nothing when there
        ''' is none.
        ''' </summary>
        Public ReadOnly Property MostRecentCertificationTermination() As cCertificationTermination
            Get
                Dim result As cCertificationTermination = Nothing
                For Each certification As cCertification In AllCertifications()
                    Dim termination As cCertificationTermination = certification.LatestTermination
                    If termination IsNot Nothing AndAlso (result Is Nothing OrElse termination.TerminationDt >= result.TerminationDt) Then
                        result = termination
                    End If
                Next
                Return result
            End Get
        End Property

#End Region

#Region "Income family, EBT, foster, inventory"

        ''' <summary>
        ''' The newest link to an income family (latest InsertDt, the later in the list on a tie);
        ''' Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentParticipantIncFamily() As cParticipantIncFamily
            Get
                Dim result As cParticipantIncFamily = Nothing
                For Each link As cParticipantIncFamily In cParticipantIncFamilyList
                    If result Is Nothing OrElse link.InsertDt >= result.InsertDt Then
                        result = link
                    End If
                Next
                Return result
            End Get
        End Property

        ''' <summary>
        ''' True when the participant's family receives benefits by EBT: one of its income families
        ''' holds an EBT card. False until the record is linked to its family.
        ''' </summary>
        Public ReadOnly Property IsEBTState() As Boolean
            Get
                Return _familyMember IsNot Nothing AndAlso _familyMember.Family IsNot Nothing AndAlso _familyMember.Family.HasEBTCards
            End Get
        End Property

        Public ReadOnly Property IsFosterChild() As Boolean
            Get
                Return FosterChildIn
            End Get
        End Property

        ''' <summary>
        ''' The breast pump (item type BPMP) issued latest and not returned; Nothing when there is
        ''' none.
        ''' </summary>
        Public ReadOnly Property CurrentBreastPumpSerializedInventoryItemIssued() As cSerializedInventoryItemIssued
            Get
                Dim result As cSerializedInventoryItemIssued = Nothing
                For Each item As cSerializedInventoryItemIssued In cSerializedInventoryItemIssuedList
                    If item.IsOfType(BreastPumpItemType) AndAlso item.IsOut AndAlso (result Is Nothing OrElse item.IssueDt >= result.IssueDt) Then
                        result = item
                    End If
                Next
                Return result
            End Get
        End Property

#End Region

#Region "Sex, orientation and ethnicity"

        ''' <summary>
        ''' The sex code as the sex list chooses it. Setting a code other than O (other) clears
        ''' the description of another sex (OtherGender).
        ''' </summary>
        Public Property SexCode() As String
            Get
                Return SexCd
            End Get
            Set(ByVal value As String)
                SexCd = value
                If Not SexOtherNeeded Then
                    OtherGender = Nothing
                End If
            End Set
        End Property

        ''' <summary>
        ''' The orientation code as the orientation list chooses it. Setting a code other than
        ''' SOME (something else) clears the description of another orientation
        ''' (OtherOrientation).
        ''' </summary>
        Public Property OrientationCode() As String
            Get
                Return OrientationCd
            End Get
            Set(ByVal value As String)
                OrientationCd = value
                If Not OrientationOtherNeeded Then
                    OtherOrientation = Nothing
                End If
            End Set
        End Property

        Private Shared Function IsCode(ByVal value As String, ByVal code As String) As Boolean
            Return value IsNot Nothing AndAlso String.Equals(value.Trim(), code, StringComparison.OrdinalIgnoreCase)
        End Function

        Public Const OtherSex As String = "O"
        Public Const SomethingElseOrientation As String = "SOME"
        Public Const YesCode As String = "Y"
        Public Const NoCode As String = "N"

        ''' <summary>
        ''' Sex O (other) asks for a description in OtherGender.
        ''' </summary>
        Public ReadOnly Property SexOtherNeeded() As Boolean
            Get
                Return IsCode(SexCd, OtherSex)
            End Get
        End Property

        ''' <summary>
        ''' Orientation is asked of women participants: pregnant, breastfeeding or not
        ''' breastfeeding.
        ''' </summary>
        Public ReadOnly Property OrientationNeeded() As Boolean
            Get
                Return IsPregnant OrElse IsBreastfeeding OrElse IsNotBreastfeeding
            End Get
        End Property

        ''' <summary>
        ''' Orientation SOME (something else) asks for a description in OtherOrientation.
        ''' </summary>
        Public ReadOnly Property OrientationOtherNeeded() As Boolean
            Get
                Return IsCode(OrientationCd, SomethingElseOrientation)
            End Get
        End Property

        ''' <summary>
        ''' Hispanic or Latino as a yes/no code: Y, N, or Nothing when not answered. Set to
        ''' anything but Y or N, the answer is cleared.
        ''' </summary>
        Public Property IsHispanic() As String
            Get
                If Not HispanicIn.HasValue Then
                    Return Nothing
                End If
                Return If(HispanicIn.Value, YesCode, NoCode)
            End Get
            Set(ByVal value As String)
                Select Case If(value, String.Empty).Trim().ToUpperInvariant()
                    Case YesCode
                        HispanicIn = True
                    Case NoCode
                        HispanicIn = False
                    Case Else
                        HispanicIn = Nothing
                End Select
            End Set
        End Property

#End Region

    End Class

End Namespace
