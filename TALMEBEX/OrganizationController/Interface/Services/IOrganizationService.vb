Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.OrganizationController.Interface.BusinessEntities

Namespace OrganizationController.Interface.Services

    ''' <summary>
    ''' The organizations participants are referred to.
    ''' </summary>
    Public Interface IOrganizationService

        ''' <summary>
        ''' The organizations in the order of the file; with activeOnly True those no longer
        ''' taking referrals are left out.
        ''' </summary>
        Function GetOrganizations(ByVal activeOnly As Boolean) As ClientList(Of cOrganizationReadOnly)

    End Interface

End Namespace
