Imports Microsoft.Practices.EnterpriseLibrary.Validation

Namespace Infrastructure.Interface

    ''' <summary>
    ''' A broken rule as the screens report it: Message holds the number of the error message, and
    ''' Parameters the values that fill its {0}, {1} placeholders.
    ''' </summary>
    Public Class WICValidationResult
        Inherits ValidationResult

        Private ReadOnly _parameters As Object()

        Public Sub New(ByVal errorNumber As Integer, ByVal ParamArray parameters As Object())
            MyBase.New(errorNumber.ToString())
            _parameters = parameters
        End Sub

        Public ReadOnly Property Parameters() As Object()
            Get
                Return _parameters
            End Get
        End Property

    End Class

End Namespace
