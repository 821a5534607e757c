Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A risk found in a postpartum or breastfeeding woman's interview.
    ''' </summary>
    Public Class cPPBFInterviewRisk
        Inherits InterviewRisk
    End Class

End Namespace
