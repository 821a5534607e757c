Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A risk found in a child interview.
    ''' </summary>
    Public Class cChildInterviewRisk
        Inherits InterviewRisk
    End Class

End Namespace
