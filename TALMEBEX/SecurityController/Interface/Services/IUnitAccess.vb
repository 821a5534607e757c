Namespace SecurityController.Interface.Services

    ''' <summary>
    ''' A staff member's access to one unit.
    ''' </summary>
    Public Interface IUnitAccess

        ''' <summary>
        ''' True when the staff member may carry out the unit's action.
        ''' </summary>
        ReadOnly Property CanExecute() As Boolean

    End Interface

End Namespace
