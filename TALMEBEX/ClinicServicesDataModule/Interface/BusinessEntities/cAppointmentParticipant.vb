Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A participant's place in an appointment.
    ''' </summary>
    Public Class cAppointmentParticipant
        Inherits BusinessEntityBase

        Private _part_ID As Guid

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property Part_ID() As Guid
            Get
                Return _part_ID
            End Get
            Set(ByVal value As Guid)
                _part_ID = value
            End Set
        End Property

    End Class

End Namespace
