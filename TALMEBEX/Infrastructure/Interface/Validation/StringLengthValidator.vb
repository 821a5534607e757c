Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Infrastructure.Interface

    ''' <summary>
    ''' A text may hold at most MaxLength characters once trimmed; no text passes. Reports
    ''' ErrorNumber with the label and the maximum as its parameters ("{0} cannot be longer than
    ''' {1} characters.").
    ''' </summary>
    Public Class StringLengthValidatorAttribute
        Inherits ValidatorAttribute

        ''' <summary>
        ''' The attribute only keeps these three settings; each DoCreateValidator call builds a new
        ''' StringLengthValidator from them, so every validator made from one attribute checks the
        ''' same limit.
        ''' </summary>
        Private ReadOnly _maxLength As Integer
        Private ReadOnly _errorNumber As Integer
        Private ReadOnly _label As String

        ''' <summary>
        ''' The maximum comes first here, before the error number and label, unlike the other
        ''' validator attributes of this namespace, which start with the error number.
        ''' </summary>
        Public Sub New(ByVal maxLength As Integer, ByVal errorNumber As Integer, ByVal label As String)
            _maxLength = maxLength
            _errorNumber = errorNumber
            _label = label
        End Sub

        ''' <summary>
        ''' The target type is not used; the validator works on whatever value it is handed.
        ''' </summary>
        Protected Overrides Function DoCreateValidator(ByVal targetType As Type) As Validator
            Return New StringLengthValidator(_maxLength, _errorNumber, _label)
        End Function

    End Class

    Public Class StringLengthValidator
        Inherits Validator

        Private ReadOnly _maxLength As Integer
        Private ReadOnly _errorNumber As Integer
        Private ReadOnly _label As String

        Public Sub New(ByVal maxLength As Integer, ByVal errorNumber As Integer, ByVal label As String)
            _maxLength = maxLength
            _errorNumber = errorNumber
            _label = label
        End Sub

        Protected Overrides Sub DoValidate(ByVal objectToValidate As Object, ByVal currentTarget As Object, ByVal validationResults As ValidationResults)
            ' TryCast gives Nothing for Nothing and for any value that is not a String, so such
            ' values add no result.
            Dim text As String = TryCast(objectToValidate, String)
            ' Blanks around the text do not count: with a maximum of 5, "  abcde  " trims to 5
            ' characters and passes, while "abcdef" has 6 and fails; a blank text trims to 0 and
            ' always passes.
            If text IsNot Nothing AndAlso text.Trim().Length > _maxLength Then
                ' The result's Message is the error number as text, and its Parameters are the
                ' label and then the maximum, filling {0} and {1}.
                validationResults.AddResult(New WICValidationResult(_errorNumber, _label, _maxLength))
            End If
        End Sub

    End Class

End Namespace
