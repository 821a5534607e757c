Imports System.ComponentModel
Imports System.Globalization

Namespace Infrastructure.Control

    ''' <summary>
    ''' The binding the screens use between a control property and a business entity property.
    ''' It carries the entities' nullable values and date-offsets the same way on every runtime:
    ''' a missing value (Nothing or DBNull) shows as the control's empty value; a value that takes
    ''' a format (a date, a date with offset, a number) is written with FormatString; an empty
    ''' entry goes back to a nullable or reference-typed entity property as Nothing; and an entry
    ''' for a nullable property is converted to the type underneath it.
    ''' </summary>
    Public Class WicBinding
        Inherits Binding

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled)
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean, ByVal dataSourceUpdateMode As DataSourceUpdateMode)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled, dataSourceUpdateMode)
        End Sub

        Public Sub New(ByVal propertyName As String, ByVal dataSource As Object, ByVal dataMember As String, ByVal formattingEnabled As Boolean, ByVal dataSourceUpdateMode As DataSourceUpdateMode, ByVal nullValue As Object, ByVal formatString As String)
            MyBase.New(propertyName, dataSource, dataMember, formattingEnabled, dataSourceUpdateMode, nullValue, formatString)
        End Sub

        ''' <summary>
        ''' From the entity to the control.
        ''' </summary>
        Protected Overrides Sub OnFormat(ByVal cevent As ConvertEventArgs)
            MyBase.OnFormat(cevent)
            Dim desired As Type = cevent.DesiredType
            If desired Is Nothing Then
                Return
            End If
            Dim value As Object = cevent.Value
            If IsMissing(value) Then
                If desired Is GetType(String) Then
                    cevent.Value = If(NullValue Is Nothing OrElse TypeOf NullValue Is DBNull, String.Empty, NullValue.ToString())
                ElseIf desired Is GetType(Boolean) Then
                    cevent.Value = False
                ElseIf AcceptsNothing(desired) Then
                    cevent.Value = Nothing
                End If
                Return
            End If
            If desired Is GetType(String) Then
                If TypeOf value Is IFormattable AndAlso Not String.IsNullOrEmpty(FormatString) Then
                    cevent.Value = CType(value, IFormattable).ToString(FormatString, Culture())
                ElseIf TypeOf value Is DateTimeOffset Then
                    cevent.Value = CType(value, DateTimeOffset).ToString(Culture())
                End If
                Return
            End If
            cevent.Value = ConvertTo(value, desired)
        End Sub

        ''' <summary>
        ''' From the control back to the entity.
        ''' </summary>
        Protected Overrides Sub OnParse(ByVal cevent As ConvertEventArgs)
            MyBase.OnParse(cevent)
            Dim desired As Type = cevent.DesiredType
            If desired Is Nothing Then
                Return
            End If
            Dim value As Object = cevent.Value
            Dim blank As Boolean = IsMissing(value) OrElse (TypeOf value Is String AndAlso String.IsNullOrWhiteSpace(CStr(value)) AndAlso desired IsNot GetType(String))
            If blank Then
                If AcceptsNothing(desired) Then
                    cevent.Value = Nothing
                End If
                Return
            End If
            cevent.Value = ConvertTo(value, desired)
        End Sub

        Private Function Culture() As IFormatProvider
            Return If(FormatInfo, CType(CultureInfo.CurrentCulture, IFormatProvider))
        End Function

        Private Shared Function IsMissing(ByVal value As Object) As Boolean
            Return value Is Nothing OrElse TypeOf value Is DBNull
        End Function

        Private Shared Function AcceptsNothing(ByVal type As Type) As Boolean
            Return Not type.IsValueType OrElse Nullable.GetUnderlyingType(type) IsNot Nothing
        End Function

        ''' <summary>
        ''' Converts a value to the type a property takes, looking through Nullable to the type
        ''' underneath. A value that cannot be converted is handed on as it is, for the binding to
        ''' report.
        ''' </summary>
        Private Function ConvertTo(ByVal value As Object, ByVal desired As Type) As Object
            Dim target As Type = If(Nullable.GetUnderlyingType(desired), desired)
            If target.IsInstanceOfType(value) OrElse target Is GetType(Object) Then
                Return value
            End If
            Try
                If target Is GetType(DateTimeOffset) Then
                    If TypeOf value Is Date Then
                        Return New DateTimeOffset(CDate(value))
                    End If
                    If TypeOf value Is String Then
                        Return DateTimeOffset.Parse(CStr(value), Culture())
                    End If
                ElseIf target Is GetType(Date) AndAlso TypeOf value Is DateTimeOffset Then
                    Return CType(value, DateTimeOffset).DateTime
                ElseIf TypeOf value Is String Then
                    Dim converter As TypeConverter = TypeDescriptor.GetConverter(target)
                    If converter.CanConvertFrom(GetType(String)) Then
                        Return converter.ConvertFromString(Nothing, If(TryCast(Culture(), CultureInfo), CultureInfo.CurrentCulture), CStr(value).Trim())
                    End If
                ElseIf TypeOf value Is IConvertible AndAlso GetType(IConvertible).IsAssignableFrom(target) Then
                    Return System.Convert.ChangeType(value, target, Culture())
                End If
            Catch ex As Exception
                ' Type converters wrap a bad entry in a plain Exception; the binding reports it.
                Return value
            End Try
            Return value
        End Function

    End Class

End Namespace
