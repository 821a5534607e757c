' Stand-in for the sign-in server behind ILoginService: the staff member marked signed on in
' data/signin/staff.tsv is signed on when the service is made, in a new session.
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services

Namespace SignIn

    Public Class LoginService
        Implements ILoginService

        Private ReadOnly _data As SignInData
        Private ReadOnly _sessionId As Guid
        Private ReadOnly _settings As New cUserApplicationSettings

        ''' <summary>
        ''' Signs on the staff member marked in data/signin/staff.tsv beside this assembly.
        ''' </summary>
        Public Sub New()
            _data = SignInData.Load(SignInData.DefaultFolder())
            _sessionId = Guid.NewGuid()
        End Sub

        Public Function GetSessionID() As Guid Implements ILoginService.GetSessionID
            Return _sessionId
        End Function

        Public Function GetStfpID() As Guid Implements ILoginService.GetStfpID
            Return _data.SignedOnStfpID
        End Function

        Public Function GetUserName(ByVal stfpId As Guid) As String Implements ILoginService.GetUserName
            Dim name As String = Nothing
            _data.StaffNames.TryGetValue(stfpId, name)
            Return name
        End Function

        ''' <summary>
        ''' The settings made for this sign-in session.
        ''' </summary>
        Public Function GetUserApplicationSetting() As cUserApplicationSettings Implements ILoginService.GetUserApplicationSetting
            Return _settings
        End Function

    End Class

End Namespace
