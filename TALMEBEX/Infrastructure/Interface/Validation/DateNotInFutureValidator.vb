Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Infrastructure.Interface

    ''' <summary>
    ''' A date (Date or DateTimeOffset, nullable or not) may not fall after today; the time of day
    ''' does not count, and no value passes. Reports ErrorNumber with the label as its one parameter
    ''' ("{0} cannot be a future date.").
    ''' </summary>
    Public Class DateNotInFutureValidatorAttribute
        Inherits ValidatorAttribute

        Private ReadOnly _errorNumber As Integer
        Private ReadOnly _label As String

        Public Sub New(ByVal errorNumber As Integer, ByVal label As String)
            _errorNumber = errorNumber
            _label = label
        End Sub

        Protected Overrides Function DoCreateValidator(ByVal targetType As Type) As Validator
            Return New DateNotInFutureValidator(_errorNumber, _label)
        End Function

    End Class

    Public Class DateNotInFutureValidator
        Inherits Validator

        Private ReadOnly _errorNumber As Integer
        Private ReadOnly _label As String

        Public Sub New(ByVal errorNumber As Integer, ByVal label As String)
            _errorNumber = errorNumber
            _label = label
        End Sub

        Protected Overrides Sub DoValidate(ByVal objectToValidate As Object, ByVal currentTarget As Object, ByVal validationResults As ValidationResults)
            Dim day As Date
            If TypeOf objectToValidate Is DateTimeOffset Then
                day = CType(objectToValidate, DateTimeOffset).Date
            ElseIf TypeOf objectToValidate Is Date Then
                day = CType(objectToValidate, Date).Date
            Else
                Return
            End If
            If day > Date.Today Then
                validationResults.AddResult(New WICValidationResult(_errorNumber, _label))
            End If
        End Sub

    End Class

End Namespace
