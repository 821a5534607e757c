Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Formula returned by a participant.
    ''' </summary>
    Public Class cReturnedFormula
        Inherits BusinessEntityBase

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

End Namespace
