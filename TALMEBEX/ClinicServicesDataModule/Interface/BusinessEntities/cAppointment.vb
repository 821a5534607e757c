Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' An appointment of the family, with the participants it is for. Type "0" is a nutrition
    ''' appointment.
    ''' </summary>
    Public Class cAppointment
        Inherits BusinessEntityBase

        Private _appointmentTypeCd As String
        ''' <summary>
        ''' Starts as an empty list, so participants can be added to a new appointment at once
        ''' without a null check.
        ''' </summary>
        Private _cAppointmentParticipantList As New ClientList(Of cAppointmentParticipant)
        ''' <summary>
        ''' A second participant list, kept apart from the one above and kept non-null by the same
        ''' rule.
        ''' </summary>
        Private _cAppointmentParticipantDeletedList As New ClientList(Of cAppointmentParticipant)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A plain string with no check on its value, so it can be Nothing or any code.
        ''' </summary>
        Public Property AppointmentTypeCd() As String
            Get
                Return _appointmentTypeCd
            End Get
            Set(ByVal value As String)
                _appointmentTypeCd = value
            End Set
        End Property

        Public Property cAppointmentParticipantList() As ClientList(Of cAppointmentParticipant)
            Get
                Return _cAppointmentParticipantList
            End Get
            Set(ByVal value As ClientList(Of cAppointmentParticipant))
                ' Assigning Nothing stores a new empty list instead, so the getter never returns
                ' Nothing: set the list to Nothing, then read Count, and you get 0.
                _cAppointmentParticipantList = If(value, New ClientList(Of cAppointmentParticipant))
            End Set
        End Property

        Public Property cAppointmentParticipantDeletedList() As ClientList(Of cAppointmentParticipant)
            Get
                Return _cAppointmentParticipantDeletedList
            End Get
            Set(ByVal value As ClientList(Of cAppointmentParticipant))
                ' Same Nothing-to-empty rule as the participant list.
                _cAppointmentParticipantDeletedList = If(value, New ClientList(Of cAppointmentParticipant))
            End Set
        End Property

    End Class

End Namespace
