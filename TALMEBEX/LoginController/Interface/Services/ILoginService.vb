Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace LoginController.Interface.Services

    ''' <summary>
    ''' The signed-on session: who is signed on and their settings.
    ''' </summary>
    Public Interface ILoginService

        ''' <summary>
        ''' The ID of this sign-in session, which the back end's calls carry.
        ''' </summary>
        Function GetSessionID() As Guid

        ''' <summary>
        ''' The staff ID of the signed-on staff member.
        ''' </summary>
        Function GetStfpID() As Guid

        ''' <summary>
        ''' The name of the staff member with that ID, as records show who changed them; Nothing
        ''' for an unknown ID.
        ''' </summary>
        Function GetUserName(ByVal stfpId As Guid) As String

        ''' <summary>
        ''' The application settings of the signed-on staff member.
        ''' </summary>
        Function GetUserApplicationSetting() As cUserApplicationSettings

    End Interface

End Namespace
