' Stand-in for Microsoft.Practices.EnterpriseLibrary.Validation (the Validation Application Block):
' validation driven by validator attributes on a type's properties, with its results.

Imports System.Reflection
Imports Microsoft.Practices.EnterpriseLibrary.Validation.Validators

Namespace Microsoft.Practices.EnterpriseLibrary.Validation

    ''' <summary>
    ''' One rule that failed, with its message.
    ''' </summary>
    Public Class ValidationResult

        Private ReadOnly _message As String

        Public Sub New(ByVal message As String)
            _message = message
        End Sub

        Public ReadOnly Property Message() As String
            Get
                Return _message
            End Get
        End Property

    End Class

    Public Class ValidationResults
        Implements IEnumerable(Of ValidationResult)

        Private ReadOnly _results As New List(Of ValidationResult)

        Public ReadOnly Property IsValid() As Boolean
            Get
                Return _results.Count = 0
            End Get
        End Property

        Public Sub AddResult(ByVal result As ValidationResult)
            _results.Add(result)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of ValidationResult) Implements IEnumerable(Of ValidationResult).GetEnumerator
            Return _results.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

    End Class

    ''' <summary>
    ''' Checks one value of the object checked. DoValidate adds a result for each rule the value
    ''' breaks.
    ''' </summary>
    Public MustInherit Class Validator

        Public Sub Validate(ByVal objectToValidate As Object, ByVal currentTarget As Object, ByVal validationResults As ValidationResults)
            DoValidate(objectToValidate, currentTarget, validationResults)
        End Sub

        Protected MustOverride Sub DoValidate(ByVal objectToValidate As Object, ByVal currentTarget As Object, ByVal validationResults As ValidationResults)

    End Class

    ''' <summary>
    ''' Runs the validators that the attributes on T's public properties describe, each on its
    ''' property's value, in the order the properties are declared.
    ''' </summary>
    Public NotInheritable Class Validation

        Private Sub New()
        End Sub

        Public Shared Function Validate(Of T)(ByVal target As T) As ValidationResults
            Dim results As New ValidationResults
            If target Is Nothing Then
                Return results
            End If
            For Each prop As PropertyInfo In GetType(T).GetProperties(BindingFlags.Instance Or BindingFlags.Public)
                Dim attributes As Object() = prop.GetCustomAttributes(GetType(ValidatorAttribute), True)
                If attributes.Length = 0 OrElse Not prop.CanRead OrElse prop.GetIndexParameters().Length > 0 Then
                    Continue For
                End If
                Dim value As Object = prop.GetValue(target, Nothing)
                For Each attribute As ValidatorAttribute In attributes
                    attribute.CreateValidator(prop.PropertyType).Validate(value, target, results)
                Next
            Next
            Return results
        End Function

    End Class

End Namespace

Namespace Microsoft.Practices.EnterpriseLibrary.Validation.Validators

    ''' <summary>
    ''' Base of the attributes that put a validator on a property.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property, AllowMultiple:=True)> _
    Public MustInherit Class ValidatorAttribute
        Inherits Attribute

        Public Function CreateValidator(ByVal targetType As Type) As Validator
            Return DoCreateValidator(targetType)
        End Function

        Protected MustOverride Function DoCreateValidator(ByVal targetType As Type) As Validator

    End Class

End Namespace
