Namespace SecurityController.Interface.Services

    ''' <summary>
    ''' The signed-on staff member's rights on the units (screens, buttons, actions) of the
    ''' application.
    ''' </summary>
    Public Interface ISecurityService

        ''' <summary>
        ''' The signed-on staff member's access to the unit (e.g. "IN Member/Proxy Update DOB")
        ''' at that local agency and clinic. Never Nothing: a unit the member holds no right on
        ''' gives an access that allows nothing.
        ''' </summary>
        Function GetUnitPermission(ByVal unitName As String, ByVal laId As Guid, ByVal clinicId As Guid) As IUnitAccess

    End Interface

End Namespace
