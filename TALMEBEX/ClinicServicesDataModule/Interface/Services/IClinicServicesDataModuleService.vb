Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.Custom
Imports TALMEBEX.ClinicServicesDataModule.Interface.Enumerations
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.Services

    ''' <summary>
    ''' The clinic data module: the family the application has loaded, which of its members and
    ''' participants the screens work on, and the rules that fill and check the family's records.
    ''' The shell registers it on the root work item and loads the family with LoadFamily.
    ''' </summary>
    Public Interface IClinicServicesDataModuleService

        ''' <summary>
        ''' Everything loaded for the family: the family, its appointments and its standard food
        ''' issuance items. Before a family is loaded it holds no family.
        ''' </summary>
        ReadOnly Property BenefitFamilyDatasetEntity() As cBenefitFamilyDatasetEntity

        ''' <summary>
        ''' The loaded family; Nothing before a family is loaded.
        ''' </summary>
        ReadOnly Property BenefitFamily() As cBenefitFamily

        ''' <summary>
        ''' The member the screens work on; Nothing when none is chosen (the member pop-up then
        ''' creates a new member). Choosing another member makes that member's first participant
        ''' record the current participant (Nothing when it has none).
        ''' </summary>
        Property CurrentFamilyMember() As cFamilyMember

        ''' <summary>
        ''' The participant record the screens work on; Nothing when none is chosen.
        ''' </summary>
        Property CurrentParticipant() As cParticipant

        ''' <summary>
        ''' The clinic of the loaded family (its Cln_ID); Guid.Empty before a family is loaded.
        ''' </summary>
        ReadOnly Property CurrentFamilyClinicID() As Guid

        ''' <summary>
        ''' The family's appointments: the very list the dataset holds, so removing an appointment
        ''' here removes it from the family.
        ''' </summary>
        ReadOnly Property Appointments() As ClientList(Of cAppointment)

        ''' <summary>
        ''' The standard food issuance items the family's issuances refer to: the very list the
        ''' dataset holds, so an item added here is saved with the family.
        ''' </summary>
        ReadOnly Property SFIFoodItems() As ClientList(Of cSFIFoodItem)

        ''' <summary>
        ''' What the state calls the head of household (system parameter
        ''' ClinicServices.HeadofHouseholdLabelToUse, trimmed); "Endorser" when the parameter is
        ''' missing or blank.
        ''' </summary>
        ReadOnly Property HeadOfHouseholdLabel() As String

        ''' <summary>
        ''' A new print request for the care plan of the current participant: its ID (Guid.Empty
        ''' without a current participant), a left header that names the participant, a right
        ''' header that names the family, and today's date for the date pickers. The headers are
        ''' never Nothing.
        ''' </summary>
        ReadOnly Property CurrentCarePlanParticipantPrint() As CarePlanParticipantPrint

        ''' <summary>
        ''' Fills a new member that the member pop-up has just added to the family: ties it to the
        ''' family, records the signed-on staff member and the time, and takes its values as its
        ''' original values.
        ''' </summary>
        Sub InitializeMember(ByVal member As cFamilyMember)

        ''' <summary>
        ''' Fills the new participant record of member: ties it to the member, gives an infant
        ''' born of a pregnancy recorded in the family that pregnancy's mother and, when it has no
        ''' expected birth date yet, the pregnancy's expected delivery date, records the
        ''' signed-on staff member and the time, and takes its values as its original values.
        ''' </summary>
        Sub InitializeParticipant(ByVal participant As cParticipant, ByVal member As cFamilyMember)

        ''' <summary>
        ''' After the participant's expected birth date changed: sets PrematureIn of the
        ''' participant's birth measurement from the gestation at birth that the expected and
        ''' actual birth dates give (see DeterminePremature(participant, anthro)).
        ''' </summary>
        Sub DeterminePremature(ByVal participant As cParticipant)

        ''' <summary>
        ''' After the weeks of gestation of anthro changed: sets its PrematureIn, True when the
        ''' gestation is under 37 weeks, False from 37 weeks on, Nothing when the gestation is
        ''' unknown.
        ''' </summary>
        Sub DeterminePremature(ByVal participant As cParticipant, ByVal anthro As cAnthro)

        ''' <summary>
        ''' Set by the income eligibility check (topic CheckIncomeEligibilityPopup): True when the
        ''' check was carried out; Nothing or False when it was not.
        ''' </summary>
        Property EligibilityCheckActionTaken() As Boolean?

        ''' <summary>
        ''' Set by the income eligibility check: whether the member was found eligible; Nothing
        ''' when there is no answer.
        ''' </summary>
        Property EligibilityCheckIsEligible() As Boolean?

        ''' <summary>
        ''' What the next eligibility check is run for.
        ''' </summary>
        Property CurrentEligibilityCheckType() As EligibilityCheckType

        ''' <summary>
        ''' Applies the answer of the eligibility check to member and returns whether the member
        ''' was found eligible. For a check of the current benefit participant, an eligible
        ''' member's participant record becomes the current participant, and an ineligible
        ''' member's unsaved participant record is taken off the member. Without an answer nothing
        ''' changes. The check type is cleared afterwards.
        ''' </summary>
        Function CheckMemberEligibility(ByVal member As cFamilyMember) As Boolean

        ''' <summary>
        ''' Makes dataset the loaded family: links every record to its parent, takes the loaded
        ''' values as original values, and starts with no current member or participant and no
        ''' eligibility answer. The dataset must hold a family.
        ''' </summary>
        Sub LoadFamily(ByVal dataset As cBenefitFamilyDatasetEntity)

        ''' <summary>
        ''' Makes member number memberIndex (from 0, in the family's member list) the current
        ''' member and its first participant record the current participant (Nothing when it has
        ''' none).
        ''' </summary>
        Sub SelectFamilyMember(ByVal memberIndex As Integer)

    End Interface

End Namespace
