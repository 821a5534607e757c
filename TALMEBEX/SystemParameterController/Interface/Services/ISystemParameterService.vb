Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities

Namespace SystemParameterController.Interface.Services

    ''' <summary>
    ''' The state's configuration values, by parameter name.
    ''' </summary>
    Public Interface ISystemParameterService

        ''' <summary>
        ''' The parameter of that name (matched exactly, without regard to case), or Nothing when
        ''' there is none: the callers treat a missing parameter as off, zero or unset.
        ''' </summary>
        Function GetSystemParameter(ByVal name As String) As cSystemParameter

    End Interface

End Namespace
