Namespace Services.ClinicServices.BusinessObjects

    ''' <summary>
    ''' A clinic's roster of unused family IDs as the back end reads and saves it. The rows that
    ''' are marked deleted are taken off the roster by the save; SessionID tells the back end whose
    ''' session took them.
    ''' </summary>
    Public Class FamilyRosterDatasetEntity

        Private _sessionID As Guid
        Private ReadOnly _clinicRosterFamilies As New List(Of ClinicRosterFamilyEntity)

        Public Property SessionID() As Guid
            Get
                Return _sessionID
            End Get
            Set(ByVal value As Guid)
                _sessionID = value
            End Set
        End Property

        Public ReadOnly Property ClinicRosterFamilies() As List(Of ClinicRosterFamilyEntity)
            Get
                Return _clinicRosterFamilies
            End Get
        End Property

    End Class

End Namespace
