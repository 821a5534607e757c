Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' A clinic's roster of unused family IDs: the IDs still on it, and the ones taken off it
    ''' since it was read, which the save sends to the back end as deletions.
    ''' </summary>
    Public Class cFamilyRosterDatasetEntity

        Private ReadOnly _cClinicRosterFamilyList As New ClientList(Of cClinicRosterFamily)
        Private ReadOnly _cClinicRosterFamilyDeletedList As New ClientList(Of cClinicRosterFamily)

        ''' <summary>
        ''' The IDs on the roster; the pop-up's grid binds to this list.
        ''' </summary>
        Public ReadOnly Property cClinicRosterFamilyList() As ClientList(Of cClinicRosterFamily)
            Get
                Return _cClinicRosterFamilyList
            End Get
        End Property

        ''' <summary>
        ''' The IDs taken off the roster, not saved yet.
        ''' </summary>
        Public ReadOnly Property cClinicRosterFamilyDeletedList() As ClientList(Of cClinicRosterFamily)
            Get
                Return _cClinicRosterFamilyDeletedList
            End Get
        End Property

    End Class

End Namespace
