Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A risk found in an infant interview.
    ''' </summary>
    Public Class cInfantInterviewRisk
        Inherits InterviewRisk
    End Class

End Namespace
