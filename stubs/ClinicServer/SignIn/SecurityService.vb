' Stand-in for the security server behind ISecurityService: the signed-on staff member's unit
' rights, from data/signin/unitpermissions.tsv.
Imports TALMEBEX.SecurityController.Interface.Services

Namespace SignIn

    Public Class SecurityService
        Implements ISecurityService

        Private ReadOnly _data As SignInData

        Public Sub New()
            _data = SignInData.Load(SignInData.DefaultFolder())
        End Sub

        ''' <summary>
        ''' The unit may be executed when a row for the signed-on staff member and the unit (name
        ''' matched trimmed, without regard to case) holds for the agency and clinic and says YES.
        ''' </summary>
        Public Function GetUnitPermission(ByVal unitName As String, ByVal laId As Guid, ByVal clinicId As Guid) As IUnitAccess Implements ISecurityService.GetUnitPermission
            Dim wanted As String = If(unitName, String.Empty).Trim()
            Dim granted As Boolean = _data.Permissions.Any(Function(p) p.StfpID = _data.SignedOnStfpID _
                AndAlso String.Equals(p.UnitName, wanted, StringComparison.OrdinalIgnoreCase) _
                AndAlso (Not p.LocalAgencyId.HasValue OrElse p.LocalAgencyId.Value = laId) _
                AndAlso (Not p.ClinicId.HasValue OrElse p.ClinicId.Value = clinicId) _
                AndAlso p.CanExecute)
            Return New UnitAccess(granted)
        End Function

    End Class

    ''' <summary>
    ''' A unit right as the security stand-in answers it.
    ''' </summary>
    Public Class UnitAccess
        Implements IUnitAccess

        Private ReadOnly _canExecute As Boolean

        Public Sub New(ByVal canExecute As Boolean)
            _canExecute = canExecute
        End Sub

        Public ReadOnly Property CanExecute() As Boolean Implements IUnitAccess.CanExecute
            Get
                Return _canExecute
            End Get
        End Property

    End Class

End Namespace
