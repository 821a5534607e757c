Namespace SystemAdminCSProxyService

    ''' <summary>
    ''' The client contract of the back end's system administration service for clinic services.
    ''' The pop-up module takes it as a service dependency (the copy nutrition education goals
    ''' screen asks for it) but calls none of its operations, so it declares none: the screen reads
    ''' its nutrition education topics and pamphlets from the nutrition controller.
    ''' </summary>
    Public Interface ISystemAdminClinicService
    End Interface

End Namespace
