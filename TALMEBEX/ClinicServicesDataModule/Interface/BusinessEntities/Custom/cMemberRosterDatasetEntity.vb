Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' A clinic's roster of unused person IDs: the IDs still on it, and the ones taken off it
    ''' since it was read, which the save sends to the back end as deletions.
    ''' </summary>
    Public Class cMemberRosterDatasetEntity

        Private ReadOnly _cClinicRosterMemberList As New ClientList(Of cClinicRosterMember)
        Private ReadOnly _cClinicRosterMemberDeletedList As New ClientList(Of cClinicRosterMember)

        ''' <summary>
        ''' The IDs on the roster; the pop-up's grid binds to this list.
        ''' </summary>
        Public ReadOnly Property cClinicRosterMemberList() As ClientList(Of cClinicRosterMember)
            Get
                Return _cClinicRosterMemberList
            End Get
        End Property

        ''' <summary>
        ''' The IDs taken off the roster, not saved yet.
        ''' </summary>
        Public ReadOnly Property cClinicRosterMemberDeletedList() As ClientList(Of cClinicRosterMember)
            Get
                Return _cClinicRosterMemberDeletedList
            End Get
        End Property

    End Class

End Namespace
