Namespace Infrastructure.Interface

    ''' <summary>
    ''' Keys and values of the work item state that the module controller and the dialogs share.
    ''' The controller stores the nutrition copy level under the key "2": Individual (0) for a
    ''' participant care plan, Family (1) for a family care plan.
    ''' </summary>
    Public NotInheritable Class StateName

        Public Const LevelType As String = "2"
        Public Const Individual As Integer = 0
        Public Const Family As Integer = 1

        Private Sub New()
        End Sub

    End Class

End Namespace
