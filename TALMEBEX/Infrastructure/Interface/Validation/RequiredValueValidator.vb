Imports System.Reflection
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Infrastructure.Interface

    ''' <summary>
    ''' The property must hold a value: not Nothing, not a blank string, and not the empty value of
    ''' its type (Guid.Empty, Date.MinValue, DateTimeOffset.MinValue). Reports ErrorNumber with the
    ''' label as its one parameter ("{0} is required."). When UnlessTrue names a Boolean property of
    ''' the object checked and that property is True, the value is not required.
    ''' </summary>
    Public Class RequiredValueValidatorAttribute
        Inherits ValidatorAttribute

        Private ReadOnly _errorNumber As Integer
        Private ReadOnly _label As String
        Private _unlessTrue As String

        Public Sub New(ByVal errorNumber As Integer, ByVal label As String)
            _errorNumber = errorNumber
            _label = label
        End Sub

        ''' <summary>
        ''' The name of a Boolean property of the object checked that waives the rule when True.
        ''' </summary>
        Public Property UnlessTrue() As String
            Get
                Return _unlessTrue
            End Get
            Set(ByVal value As String)
                _unlessTrue = value
            End Set
        End Property

        Protected Overrides Function DoCreateValidator(ByVal targetType As Type) As Validator
            Return New RequiredValueValidator(_errorNumber, _label, _unlessTrue)
        End Function

    End Class

    Public Class RequiredValueValidator
        Inherits Validator

        Private ReadOnly _errorNumber As Integer
        Private ReadOnly _label As String
        Private ReadOnly _unlessTrue As String

        Public Sub New(ByVal errorNumber As Integer, ByVal label As String, ByVal unlessTrue As String)
            _errorNumber = errorNumber
            _label = label
            _unlessTrue = unlessTrue
        End Sub

        ''' <summary>
        ''' True when value counts as no value.
        ''' </summary>
        Public Shared Function IsMissing(ByVal value As Object) As Boolean
            If value Is Nothing Then
                Return True
            End If
            If TypeOf value Is String Then
                Return String.IsNullOrWhiteSpace(CStr(value))
            End If
            If TypeOf value Is Guid Then
                Return CType(value, Guid) = Guid.Empty
            End If
            If TypeOf value Is Date Then
                Return CType(value, Date) = Date.MinValue
            End If
            If TypeOf value Is DateTimeOffset Then
                Return CType(value, DateTimeOffset) = DateTimeOffset.MinValue
            End If
            Return False
        End Function

        Protected Overrides Sub DoValidate(ByVal objectToValidate As Object, ByVal currentTarget As Object, ByVal validationResults As ValidationResults)
            If IsWaived(currentTarget) Then
                Return
            End If
            If IsMissing(objectToValidate) Then
                validationResults.AddResult(New WICValidationResult(_errorNumber, _label))
            End If
        End Sub

        Private Function IsWaived(ByVal target As Object) As Boolean
            If String.IsNullOrEmpty(_unlessTrue) OrElse target Is Nothing Then
                Return False
            End If
            Dim prop As PropertyInfo = target.GetType().GetProperty(_unlessTrue)
            If prop Is Nothing Then
                Throw New InvalidOperationException("The type " & target.GetType().Name & " has no property " & _unlessTrue & ".")
            End If
            Return CBool(prop.GetValue(target, Nothing))
        End Function

    End Class

End Namespace
