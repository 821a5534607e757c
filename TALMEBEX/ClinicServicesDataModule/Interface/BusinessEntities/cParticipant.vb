Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A family member's participant record: category, applications, certifications, statuses,
    ''' income family links, races, EBT issuances and the health and nutrition records.
    ''' </summary>
    Partial Public Class cParticipant
        Inherits BusinessEntityBase

        ''' <summary>
        ''' Key of the family member this record belongs to. As a non-nullable Guid it always holds
        ''' a value, so unlike MomPart_ID it cannot express "none"; nothing in this class assigns or
        ''' checks it.
        ''' </summary>
        Private _fMem_ID As Guid
        ''' <summary>
        ''' Backing value for SexCd, the only property here marked with RequiredValueValidator. The
        ''' setter itself stores any string, Nothing included, so a missing value is caught only
        ''' when the attribute is evaluated.
        ''' </summary>
        Private _sexCd As String
        ''' <summary>
        ''' Code-based orientation value, kept apart from the free-text _otherOrientation. Nothing
        ''' here clears one when the other is set, so both can hold values at once.
        ''' </summary>
        Private _orientationCd As String
        ''' <summary>
        ''' Free text paired with the sex code. It is limited only by the StringLengthValidator
        ''' attribute on OtherGender, not by the setter.
        ''' </summary>
        Private _otherGender As String
        Private _otherOrientation As String
        ''' <summary>
        ''' Nullable, so this holds three states: True, False and Nothing. Code reading it must
        ''' treat Nothing separately rather than as False.
        ''' </summary>
        Private _hispanicIn As Boolean?
        ''' <summary>
        ''' Same three-state nullable Boolean as _hispanicIn, stored independently of it.
        ''' </summary>
        Private _mENAIn As Boolean?
        ''' <summary>
        ''' Optional link to another participant. Nothing marks no link, and the class never
        ''' resolves this Guid to a record.
        ''' </summary>
        Private _momPart_ID As Guid?
        ''' <summary>
        ''' Display name stored on its own beside _momPart_ID, not derived from it. If a caller
        ''' changes only one of the pair, the two can disagree.
        ''' </summary>
        Private _momFullName As String
        ''' <summary>
        ''' Expected birth date with offset. It is held separately from _expectedBirthDtDate, and
        ''' neither setter updates the other, so callers that fill one must fill the other
        ''' themselves if both are read.
        ''' </summary>
        Private _expectedBirthDt As DateTimeOffset?
        ''' <summary>
        ''' Date-only companion to _expectedBirthDt, with no conversion or syncing between the two
        ''' in this class.
        ''' </summary>
        Private _expectedBirthDtDate As Date?
        ''' <summary>
        ''' Non-nullable flag, while the two foster dates below are nullable. The class enforces no
        ''' tie between them, so the flag can be False while a date is set, or True with both dates
        ''' Nothing.
        ''' </summary>
        Private _fosterChildIn As Boolean
        Private _fosterChildDt As DateTimeOffset?
        Private _fosterChildChangeDt As DateTimeOffset?
        ''' <summary>
        ''' Plain non-nullable flag with no dependency on _expectedBirthDt or any other field here.
        ''' </summary>
        Private _miscarriageIn As Boolean
        ''' <summary>
        ''' Flag that lives only on this object. No code in this class reads it, and it has no
        ''' validator attribute.
        ''' </summary>
        Private _selectedForCopying As Boolean
        ''' <summary>
        ''' Audit name. No setter or method here stamps it automatically, so it holds only what the
        ''' caller assigns.
        ''' </summary>
        Private _modifiedUserName As String
        ''' <summary>
        ''' Audit timestamp, like _modifiedUserName set only by callers and left unchanged when
        ''' other properties are assigned.
        ''' </summary>
        Private _modifiedDt As DateTimeOffset?
        ''' <summary>
        ''' Every collection field is created as an empty ClientList at construction. Together with
        ''' the setters' If(value, New ...) coalescing, the list properties therefore never return
        ''' Nothing, so callers can add to or loop over them without a null check.
        ''' </summary>
        Private _cParticipantTypeList As New ClientList(Of cParticipantType)
        Private _cApplicationList As New ClientList(Of cApplication)
        Private _cParticipantRaceList As New ClientList(Of cParticipantRace)
        ''' <summary>
        ''' Separate list of the same element type as _cParticipantRaceList. No code in this class
        ''' moves items between the two, so whoever removes a race from the main list must place it
        ''' here if it is to be tracked.
        ''' </summary>
        Private _cParticipantRaceDeletedList As New ClientList(Of cParticipantRace)
        Private _cParticipantIncFamilyList As New ClientList(Of cParticipantIncFamily)
        Private _cParticipantBenefitRestrictionList As New ClientList(Of cParticipantBenefitRestriction)
        Private _cParticipantSanctionList As New ClientList(Of cParticipantSanction)
        Private _cParticipantEBTIssuanceList As New ClientList(Of cParticipantEBTIssuance)
        ''' <summary>
        ''' Companion list paired with _cParticipantEBTIssuanceList in the same way as the race
        ''' pair. The two are independent instances with no automatic transfer.
        ''' </summary>
        Private _cParticipantEBTIssuanceDeletedList As New ClientList(Of cParticipantEBTIssuance)
        Private _cAdjunctEligibilityList As New ClientList(Of cAdjunctEligibility)
        ''' <summary>
        ''' Paired with _cAdjunctEligibilityList. Like the other deleted lists, it starts empty and
        ''' is filled only by callers.
        ''' </summary>
        Private _cAdjunctEligibilityDeletedList As New ClientList(Of cAdjunctEligibility)
        Private _cReturnedFormulaList As New ClientList(Of cReturnedFormula)
        ''' <summary>
        ''' Paired with _cReturnedFormulaList. Only these four element types have a second list of
        ''' this kind in the class.
        ''' </summary>
        Private _cReturnedFormulaDeletedList As New ClientList(Of cReturnedFormula)
        Private _cParticipantReferralList As New ClientList(Of cParticipantReferral)
        Private _cParticipantRetrievalList As New ClientList(Of cParticipantRetrieval)
        Private _cSerializedInventoryItemIssuedList As New ClientList(Of cSerializedInventoryItemIssued)
        Private _cAnthroList As New ClientList(Of cAnthro)
        Private _cBloodWorkList As New ClientList(Of cBloodWork)
        Private _cPregnancyList As New ClientList(Of cPregnancy)
        Private _cBreastfeedingList As New ClientList(Of cBreastfeeding)
        Private _cMedicalDocumentationList As New ClientList(Of cMedicalDocumentation)
        Private _cInterviewInfantList As New ClientList(Of cInterviewInfant)
        Private _cInterviewChildList As New ClientList(Of cInterviewChild)
        Private _cInterviewPregnantList As New ClientList(Of cInterviewPregnant)
        Private _cInterviewPPBFList As New ClientList(Of cInterviewPPBF)
        Private _cRiskHeaderList As New ClientList(Of cRiskHeader)
        Private _cParticipantCarePlanList As New ClientList(Of cParticipantCarePlan)
        Private _cCompletedNtrEdList As New ClientList(Of cCompletedNtrEd)
        ''' <summary>
        ''' Lists of types from the Custom namespace, initialised and null-coalesced exactly like
        ''' the entity lists above them.
        ''' </summary>
        Private _head2PiRAges As New ClientList(Of Custom.Head2PiRAge)
        Private _heightAges As New ClientList(Of Custom.HeightAge)
        Private _weightAges As New ClientList(Of Custom.WeightAge)
        Private _weightHeights As New ClientList(Of Custom.WeightHeight)
        Private _bMIAges As New ClientList(Of Custom.BMIAge)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Plain pass-through property: no validation, no change tracking and no side effects on
        ''' other fields.
        ''' </summary>
        Public Property FMem_ID() As Guid
            Get
                Return _fMem_ID
            End Get
            Set(ByVal value As Guid)
                _fMem_ID = value
            End Set
        End Property

        ''' <summary>
        ''' The attribute carries a message number and a label that a validation pass can read. The
        ''' property body does no checking, so an invalid value stays stored until that pass runs.
        ''' </summary>
        <RequiredValueValidator(9001, "Sex")>
        Public Property SexCd() As String
            Get
                Return _sexCd
            End Get
            Set(ByVal value As String)
                _sexCd = value
            End Set
        End Property

        ''' <summary>
        ''' Unvalidated pass-through, unlike SexCd above it, so Nothing or any code string is
        ''' accepted and kept as is.
        ''' </summary>
        Public Property OrientationCd() As String
            Get
                Return _orientationCd
            End Get
            Set(ByVal value As String)
                _orientationCd = value
            End Set
        End Property

        ''' <summary>
        ''' Length rule is declared by attribute only. Assigning a longer string succeeds here, and
        ''' the limit applies only where the validators are evaluated.
        ''' </summary>
        <StringLengthValidator(50, 9002, "Sex - Other")>
        Public Property OtherGender() As String
            Get
                Return _otherGender
            End Get
            Set(ByVal value As String)
                _otherGender = value
            End Set
        End Property

        ''' <summary>
        ''' Same attribute arguments as OtherGender except for the label, so both free-text fields
        ''' share one message number.
        ''' </summary>
        <StringLengthValidator(50, 9002, "Orientation - Other")>
        Public Property OtherOrientation() As String
            Get
                Return _otherOrientation
            End Get
            Set(ByVal value As String)
                _otherOrientation = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored nullable value unchanged, so a never-set record reads back as Nothing
        ''' rather than False.
        ''' </summary>
        Public Property HispanicIn() As Boolean?
            Get
                Return _hispanicIn
            End Get
            Set(ByVal value As Boolean?)
                _hispanicIn = value
            End Set
        End Property

        Public Property MENAIn() As Boolean?
            Get
                Return _mENAIn
            End Get
            Set(ByVal value As Boolean?)
                _mENAIn = value
            End Set
        End Property

        ''' <summary>
        ''' Setting Nothing removes the link. MomFullName is not cleared with it, so clear both
        ''' together if they must stay consistent.
        ''' </summary>
        Public Property MomPart_ID() As Guid?
            Get
                Return _momPart_ID
            End Get
            Set(ByVal value As Guid?)
                _momPart_ID = value
            End Set
        End Property

        Public Property MomFullName() As String
            Get
                Return _momFullName
            End Get
            Set(ByVal value As String)
                _momFullName = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this does not update ExpectedBirthDtDate. For example, assigning a value here
        ''' and then reading ExpectedBirthDtDate still returns whatever was last assigned to that
        ''' property, possibly Nothing.
        ''' </summary>
        Public Property ExpectedBirthDt() As DateTimeOffset?
            Get
                Return _expectedBirthDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _expectedBirthDt = value
            End Set
        End Property

        Public Property ExpectedBirthDtDate() As Date?
            Get
                Return _expectedBirthDtDate
            End Get
            Set(ByVal value As Date?)
                _expectedBirthDtDate = value
            End Set
        End Property

        ''' <summary>
        ''' Changing this flag leaves FosterChildDt and FosterChildChangeDt untouched. Setting it to
        ''' False does not clear an entered date.
        ''' </summary>
        Public Property FosterChildIn() As Boolean
            Get
                Return _fosterChildIn
            End Get
            Set(ByVal value As Boolean)
                _fosterChildIn = value
            End Set
        End Property

        ''' <summary>
        ''' The date rule is declared only as an attribute. A future value is stored by the setter
        ''' and reported only when validation reads this attribute; Nothing is accepted by the
        ''' setter.
        ''' </summary>
        <DateNotInFutureValidator(9024, "Entered Foster Care Date")>
        Public Property FosterChildDt() As DateTimeOffset?
            Get
                Return _fosterChildDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _fosterChildDt = value
            End Set
        End Property

        ''' <summary>
        ''' Shares message number 9024 with FosterChildDt and differs only in label. The class does
        ''' not compare the two foster dates with each other.
        ''' </summary>
        <DateNotInFutureValidator(9024, "Changed Foster Families Date")>
        Public Property FosterChildChangeDt() As DateTimeOffset?
            Get
                Return _fosterChildChangeDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _fosterChildChangeDt = value
            End Set
        End Property

        Public Property MiscarriageIn() As Boolean
            Get
                Return _miscarriageIn
            End Get
            Set(ByVal value As Boolean)
                _miscarriageIn = value
            End Set
        End Property

        ''' <summary>
        ''' Pass-through flag with no effect on any list or field in this class.
        ''' </summary>
        Public Property SelectedForCopying() As Boolean
            Get
                Return _selectedForCopying
            End Get
            Set(ByVal value As Boolean)
                _selectedForCopying = value
            End Set
        End Property

        ''' <summary>
        ''' Not updated when other properties change, so it reflects only the last explicit
        ''' assignment.
        ''' </summary>
        Public Property ModifiedUserName() As String
            Get
                Return _modifiedUserName
            End Get
            Set(ByVal value As String)
                _modifiedUserName = value
            End Set
        End Property

        Public Property ModifiedDt() As DateTimeOffset?
            Get
                Return _modifiedDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _modifiedDt = value
            End Set
        End Property

        ''' <summary>
        ''' The getter hands out the live list instance, so callers add and remove items directly on
        ''' the stored list rather than on a copy.
        ''' </summary>
        Public Property cParticipantTypeList() As ClientList(Of cParticipantType)
            Get
                Return _cParticipantTypeList
            End Get
            Set(ByVal value As ClientList(Of cParticipantType))
                ' If(value, New ...) swaps a Nothing argument for a fresh empty list. Assigning
                ' Nothing therefore empties the property, but any reference a caller still holds
                ' to the old list keeps its items. A non-Nothing argument is stored by reference,
                ' so later changes through either reference are seen by both.
                _cParticipantTypeList = If(value, New ClientList(Of cParticipantType))
            End Set
        End Property

        ''' <summary>
        ''' Same get/coalescing-set pattern as cParticipantTypeList. Each list property in this
        ''' class follows it unchanged.
        ''' </summary>
        Public Property cApplicationList() As ClientList(Of cApplication)
            Get
                Return _cApplicationList
            End Get
            Set(ByVal value As ClientList(Of cApplication))
                _cApplicationList = If(value, New ClientList(Of cApplication))
            End Set
        End Property

        Public Property cParticipantRaceList() As ClientList(Of cParticipantRace)
            Get
                Return _cParticipantRaceList
            End Get
            Set(ByVal value As ClientList(Of cParticipantRace))
                _cParticipantRaceList = If(value, New ClientList(Of cParticipantRace))
            End Set
        End Property

        ''' <summary>
        ''' Exposes the race companion list with the same null handling. Replacing it does not
        ''' affect cParticipantRaceList, and the reverse holds too.
        ''' </summary>
        Public Property cParticipantRaceDeletedList() As ClientList(Of cParticipantRace)
            Get
                Return _cParticipantRaceDeletedList
            End Get
            Set(ByVal value As ClientList(Of cParticipantRace))
                _cParticipantRaceDeletedList = If(value, New ClientList(Of cParticipantRace))
            End Set
        End Property

        Public Property cParticipantIncFamilyList() As ClientList(Of cParticipantIncFamily)
            Get
                Return _cParticipantIncFamilyList
            End Get
            Set(ByVal value As ClientList(Of cParticipantIncFamily))
                _cParticipantIncFamilyList = If(value, New ClientList(Of cParticipantIncFamily))
            End Set
        End Property

        Public Property cParticipantBenefitRestrictionList() As ClientList(Of cParticipantBenefitRestriction)
            Get
                Return _cParticipantBenefitRestrictionList
            End Get
            Set(ByVal value As ClientList(Of cParticipantBenefitRestriction))
                _cParticipantBenefitRestrictionList = If(value, New ClientList(Of cParticipantBenefitRestriction))
            End Set
        End Property

        Public Property cParticipantSanctionList() As ClientList(Of cParticipantSanction)
            Get
                Return _cParticipantSanctionList
            End Get
            Set(ByVal value As ClientList(Of cParticipantSanction))
                _cParticipantSanctionList = If(value, New ClientList(Of cParticipantSanction))
            End Set
        End Property

        Public Property cParticipantEBTIssuanceList() As ClientList(Of cParticipantEBTIssuance)
            Get
                Return _cParticipantEBTIssuanceList
            End Get
            Set(ByVal value As ClientList(Of cParticipantEBTIssuance))
                _cParticipantEBTIssuanceList = If(value, New ClientList(Of cParticipantEBTIssuance))
            End Set
        End Property

        ''' <summary>
        ''' The EBT issuance companion list is exposed separately. Assigning a new main list through
        ''' cParticipantEBTIssuanceList leaves this one as it was.
        ''' </summary>
        Public Property cParticipantEBTIssuanceDeletedList() As ClientList(Of cParticipantEBTIssuance)
            Get
                Return _cParticipantEBTIssuanceDeletedList
            End Get
            Set(ByVal value As ClientList(Of cParticipantEBTIssuance))
                _cParticipantEBTIssuanceDeletedList = If(value, New ClientList(Of cParticipantEBTIssuance))
            End Set
        End Property

        Public Property cAdjunctEligibilityList() As ClientList(Of cAdjunctEligibility)
            Get
                Return _cAdjunctEligibilityList
            End Get
            Set(ByVal value As ClientList(Of cAdjunctEligibility))
                _cAdjunctEligibilityList = If(value, New ClientList(Of cAdjunctEligibility))
            End Set
        End Property

        ''' <summary>
        ''' Companion list for adjunct eligibility with the same coalescing setter, so it is never
        ''' Nothing after any assignment.
        ''' </summary>
        Public Property cAdjunctEligibilityDeletedList() As ClientList(Of cAdjunctEligibility)
            Get
                Return _cAdjunctEligibilityDeletedList
            End Get
            Set(ByVal value As ClientList(Of cAdjunctEligibility))
                _cAdjunctEligibilityDeletedList = If(value, New ClientList(Of cAdjunctEligibility))
            End Set
        End Property

        Public Property cReturnedFormulaList() As ClientList(Of cReturnedFormula)
            Get
                Return _cReturnedFormulaList
            End Get
            Set(ByVal value As ClientList(Of cReturnedFormula))
                _cReturnedFormulaList = If(value, New ClientList(Of cReturnedFormula))
            End Set
        End Property

        Public Property cReturnedFormulaDeletedList() As ClientList(Of cReturnedFormula)
            Get
                Return _cReturnedFormulaDeletedList
            End Get
            Set(ByVal value As ClientList(Of cReturnedFormula))
                ' As with the other setters, passing Nothing yields a new empty list rather than
                ' leaving the field Nothing.
                _cReturnedFormulaDeletedList = If(value, New ClientList(Of cReturnedFormula))
            End Set
        End Property

        Public Property cParticipantReferralList() As ClientList(Of cParticipantReferral)
            Get
                Return _cParticipantReferralList
            End Get
            Set(ByVal value As ClientList(Of cParticipantReferral))
                _cParticipantReferralList = If(value, New ClientList(Of cParticipantReferral))
            End Set
        End Property

        Public Property cParticipantRetrievalList() As ClientList(Of cParticipantRetrieval)
            Get
                Return _cParticipantRetrievalList
            End Get
            Set(ByVal value As ClientList(Of cParticipantRetrieval))
                _cParticipantRetrievalList = If(value, New ClientList(Of cParticipantRetrieval))
            End Set
        End Property

        Public Property cSerializedInventoryItemIssuedList() As ClientList(Of cSerializedInventoryItemIssued)
            Get
                Return _cSerializedInventoryItemIssuedList
            End Get
            Set(ByVal value As ClientList(Of cSerializedInventoryItemIssued))
                _cSerializedInventoryItemIssuedList = If(value, New ClientList(Of cSerializedInventoryItemIssued))
            End Set
        End Property

        ''' <summary>
        ''' Collection property with no ordering or uniqueness rule in this class. Duplicates and
        ''' any order are kept exactly as callers add them.
        ''' </summary>
        Public Property cAnthroList() As ClientList(Of cAnthro)
            Get
                Return _cAnthroList
            End Get
            Set(ByVal value As ClientList(Of cAnthro))
                _cAnthroList = If(value, New ClientList(Of cAnthro))
            End Set
        End Property

        Public Property cBloodWorkList() As ClientList(Of cBloodWork)
            Get
                Return _cBloodWorkList
            End Get
            Set(ByVal value As ClientList(Of cBloodWork))
                _cBloodWorkList = If(value, New ClientList(Of cBloodWork))
            End Set
        End Property

        Public Property cPregnancyList() As ClientList(Of cPregnancy)
            Get
                Return _cPregnancyList
            End Get
            Set(ByVal value As ClientList(Of cPregnancy))
                _cPregnancyList = If(value, New ClientList(Of cPregnancy))
            End Set
        End Property

        Public Property cBreastfeedingList() As ClientList(Of cBreastfeeding)
            Get
                Return _cBreastfeedingList
            End Get
            Set(ByVal value As ClientList(Of cBreastfeeding))
                _cBreastfeedingList = If(value, New ClientList(Of cBreastfeeding))
            End Set
        End Property

        Public Property cMedicalDocumentationList() As ClientList(Of cMedicalDocumentation)
            Get
                Return _cMedicalDocumentationList
            End Get
            Set(ByVal value As ClientList(Of cMedicalDocumentation))
                _cMedicalDocumentationList = If(value, New ClientList(Of cMedicalDocumentation))
            End Set
        End Property

        Public Property cInterviewInfantList() As ClientList(Of cInterviewInfant)
            Get
                Return _cInterviewInfantList
            End Get
            Set(ByVal value As ClientList(Of cInterviewInfant))
                _cInterviewInfantList = If(value, New ClientList(Of cInterviewInfant))
            End Set
        End Property

        Public Property cInterviewChildList() As ClientList(Of cInterviewChild)
            Get
                Return _cInterviewChildList
            End Get
            Set(ByVal value As ClientList(Of cInterviewChild))
                _cInterviewChildList = If(value, New ClientList(Of cInterviewChild))
            End Set
        End Property

        Public Property cInterviewPregnantList() As ClientList(Of cInterviewPregnant)
            Get
                Return _cInterviewPregnantList
            End Get
            Set(ByVal value As ClientList(Of cInterviewPregnant))
                _cInterviewPregnantList = If(value, New ClientList(Of cInterviewPregnant))
            End Set
        End Property

        Public Property cInterviewPPBFList() As ClientList(Of cInterviewPPBF)
            Get
                Return _cInterviewPPBFList
            End Get
            Set(ByVal value As ClientList(Of cInterviewPPBF))
                _cInterviewPPBFList = If(value, New ClientList(Of cInterviewPPBF))
            End Set
        End Property

        ''' <summary>
        ''' Returned by reference like the others. Sorting or filtering it in place changes what
        ''' every later reader of this record sees.
        ''' </summary>
        Public Property cRiskHeaderList() As ClientList(Of cRiskHeader)
            Get
                Return _cRiskHeaderList
            End Get
            Set(ByVal value As ClientList(Of cRiskHeader))
                _cRiskHeaderList = If(value, New ClientList(Of cRiskHeader))
            End Set
        End Property

        Public Property cParticipantCarePlanList() As ClientList(Of cParticipantCarePlan)
            Get
                Return _cParticipantCarePlanList
            End Get
            Set(ByVal value As ClientList(Of cParticipantCarePlan))
                _cParticipantCarePlanList = If(value, New ClientList(Of cParticipantCarePlan))
            End Set
        End Property

        Public Property cCompletedNtrEdList() As ClientList(Of cCompletedNtrEd)
            Get
                Return _cCompletedNtrEdList
            End Get
            Set(ByVal value As ClientList(Of cCompletedNtrEd))
                _cCompletedNtrEdList = If(value, New ClientList(Of cCompletedNtrEd))
            End Set
        End Property

        ''' <summary>
        ''' Exposes a Custom-namespace list under the same rules as the entity lists: live instance
        ''' on get, Nothing replaced by an empty list on set.
        ''' </summary>
        Public Property Head2PiRAges() As ClientList(Of Custom.Head2PiRAge)
            Get
                Return _head2PiRAges
            End Get
            Set(ByVal value As ClientList(Of Custom.Head2PiRAge))
                _head2PiRAges = If(value, New ClientList(Of Custom.Head2PiRAge))
            End Set
        End Property

        Public Property HeightAges() As ClientList(Of Custom.HeightAge)
            Get
                Return _heightAges
            End Get
            Set(ByVal value As ClientList(Of Custom.HeightAge))
                _heightAges = If(value, New ClientList(Of Custom.HeightAge))
            End Set
        End Property

        Public Property WeightAges() As ClientList(Of Custom.WeightAge)
            Get
                Return _weightAges
            End Get
            Set(ByVal value As ClientList(Of Custom.WeightAge))
                _weightAges = If(value, New ClientList(Of Custom.WeightAge))
            End Set
        End Property

        ''' <summary>
        ''' Same pattern again. Assigning one Custom list does not change HeightAges, WeightAges or
        ''' any other list.
        ''' </summary>
        Public Property WeightHeights() As ClientList(Of Custom.WeightHeight)
            Get
                Return _weightHeights
            End Get
            Set(ByVal value As ClientList(Of Custom.WeightHeight))
                _weightHeights = If(value, New ClientList(Of Custom.WeightHeight))
            End Set
        End Property

        Public Property BMIAges() As ClientList(Of Custom.BMIAge)
            Get
                Return _bMIAges
            End Get
            Set(ByVal value As ClientList(Of Custom.BMIAge))
                ' Last of the coalescing setters. For example, after BMIAges = Nothing, reading
                ' BMIAges returns a new empty ClientList(Of Custom.BMIAge) instead of Nothing.
                _bMIAges = If(value, New ClientList(Of Custom.BMIAge))
            End Set
        End Property

    End Class

End Namespace
