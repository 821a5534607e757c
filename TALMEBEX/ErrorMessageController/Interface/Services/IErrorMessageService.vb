Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities

Namespace ErrorMessageController.Interface.Services

    ''' <summary>
    ''' The texts of the numbered messages the screens show.
    ''' </summary>
    Public Interface IErrorMessageService

        ''' <summary>
        ''' A new message object for the number each call, so a caller may fill its {0}, {1}
        ''' placeholders in PublicErrorDc without changing what the next caller gets. A number
        ''' with no text on file gives a message with that number and a text saying so (the
        ''' callers use the result without testing it for Nothing).
        ''' </summary>
        Function GetErrorMessage(ByVal errorNumber As Integer) As cErrorMessage

    End Interface

End Namespace
