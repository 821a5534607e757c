Namespace ClinicServicesDataModule.Interface.Enumerations

    ''' <summary>
    ''' What an income eligibility check is run for, as set before the participant wizard asks for
    ''' the check (see IClinicServicesDataModuleService.CheckMemberEligibility).
    ''' </summary>
    Public Enum EligibilityCheckType

        ''' <summary>
        ''' No check has been asked for.
        ''' </summary>
        None = 0

        ''' <summary>
        ''' The participant record of the current family member, from the participant category
        ''' step of the wizard.
        ''' </summary>
        CurrentBenefitParticipant = 1

    End Enum

End Namespace
