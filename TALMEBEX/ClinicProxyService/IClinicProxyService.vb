Imports TALMEBEX.Services.ClinicServices.BusinessObjects

Namespace ClinicProxyService

    ''' <summary>
    ''' The client contract of the clinic back end: the clinics' rosters of unused family and person
    ''' IDs, the clinics, and the state-wide dual participant search.
    ''' </summary>
    Public Interface IClinicProxyService

        ''' <summary>
        ''' The clinic's roster of family IDs not given to any family yet; an empty roster when the
        ''' clinic has none.
        ''' </summary>
        Function GetRosterFamilyIds(ByVal clinicID As Guid) As FamilyRosterDatasetEntity

        ''' <summary>
        ''' Takes the rows marked deleted off the clinic's family roster and returns the roster as
        ''' saved, or Nothing when the save is refused (a deleted ID is no longer on the roster,
        ''' so it may have been given to another family already).
        ''' </summary>
        Function SaveRosterFamilyIds(ByVal clinicID As Guid, ByVal roster As FamilyRosterDatasetEntity) As FamilyRosterDatasetEntity

        ''' <summary>
        ''' The clinic's roster of person IDs not given to any family member yet; an empty roster
        ''' when the clinic has none.
        ''' </summary>
        Function GetRosterMemberIds(ByVal clinicID As Guid) As MemberRosterDatasetEntity

        ''' <summary>
        ''' Takes the rows marked deleted off the clinic's member roster and returns the roster as
        ''' saved, or Nothing when the save is refused (a deleted ID is no longer on the roster).
        ''' </summary>
        Function SaveRosterMemberIds(ByVal clinicID As Guid, ByVal roster As MemberRosterDatasetEntity) As MemberRosterDatasetEntity

        ''' <summary>
        ''' Searches the participants of every clinic of the state. A name whose wild flag is set is
        ''' a pattern in which % stands for any run of characters ("Smi%"); otherwise the name must
        ''' equal the participant's. Case and surrounding blanks do not count, and a blank name
        ''' does not restrict the search. sex (a sex code) and dateOfBirth restrict it when given.
        ''' At most the back end's limit of search results comes back, ordered by last name, first
        ''' name, family ID and person ID.
        ''' </summary>
        Function DualParticipantSearch(ByVal firstName As String, ByVal firstWild As Boolean, ByVal lastName As String, ByVal lastWild As Boolean, ByVal sex As String, ByVal dateOfBirth As Date?) As DualParticipantSearchDatasetEntity

    End Interface

End Namespace
