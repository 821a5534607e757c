Namespace Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' The application settings of the signed-on staff member, as the login service hands them
    ''' out. (Minimal version: the pop-up module reads no setting of it.)
    ''' </summary>
    Public Class cUserApplicationSettings

    End Class

End Namespace
