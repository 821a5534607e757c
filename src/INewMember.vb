' View contract for a family member: bind a given member, toggle read-only and show errors.
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Public Interface INewMember
    Sub SetBindingSource(ByVal id As cFamilyMember)
    Sub MakeReadOnly(ByVal value As Boolean)
    Sub SetStatusBarError(ByVal errorMessage As String)
End Interface
