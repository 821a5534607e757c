Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A risk found in a pregnant woman's interview.
    ''' </summary>
    Public Class cPregnantInterviewRisk
        Inherits InterviewRisk
    End Class

End Namespace
