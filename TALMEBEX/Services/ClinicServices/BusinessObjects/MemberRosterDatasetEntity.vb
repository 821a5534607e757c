Namespace Services.ClinicServices.BusinessObjects

    ''' <summary>
    ''' A clinic's roster of unused person IDs as the back end reads and saves it. The rows that
    ''' are marked deleted are taken off the roster by the save.
    ''' </summary>
    Public Class MemberRosterDatasetEntity

        Private ReadOnly _clinicRosterMembers As New List(Of ClinicRosterMemberEntity)

        Public ReadOnly Property ClinicRosterMembers() As List(Of ClinicRosterMemberEntity)
            Get
                Return _clinicRosterMembers
            End Get
        End Property

    End Class

End Namespace
