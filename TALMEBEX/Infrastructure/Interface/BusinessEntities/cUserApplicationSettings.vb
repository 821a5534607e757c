Namespace Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' The application settings of the signed-on staff member, as the login service hands them
    ''' out. The pop-up module only passes the object on and reads none of its values, so it
    ''' carries none here.
    ''' </summary>
    Public Class cUserApplicationSettings
    End Class

End Namespace
