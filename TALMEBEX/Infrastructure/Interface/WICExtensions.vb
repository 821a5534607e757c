Imports System.Globalization
Imports System.Runtime.CompilerServices

Namespace Infrastructure.Interface

    ''' <summary>
    ''' Comparisons and conversions the screens apply to codes, parameter values and dates.
    ''' </summary>
    Public Module WICExtensions

        ''' <summary>
        ''' True when the value is present and holds the other text, ignoring case and surrounding
        ''' blanks. A value that is Nothing equals nothing, not even Nothing: a missing parameter
        ''' value never counts as "YES".
        ''' </summary>
        <Extension()> _
        Public Function EqualsMe(ByVal value As String, ByVal other As String) As Boolean
            If value Is Nothing OrElse other Is Nothing Then
                Return False
            End If
            Return String.Equals(value.Trim(), other.Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' Compares two codes the way they are stored: ignoring case and surrounding blanks, with
        ''' Nothing the same as an empty code, so a code that was never set equals String.Empty.
        ''' </summary>
        <Extension()> _
        Public Function IsEqual(ByVal value As String, ByVal other As String) As Boolean
            Return String.Equals(If(value, String.Empty).Trim(), If(other, String.Empty).Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' The form in which a code is assigned to an entity: without surrounding blanks and in
        ''' capitals. A blank text gives Nothing, no code.
        ''' </summary>
        <Extension()> _
        Public Function AssignCode(ByVal value As String) As String
            If String.IsNullOrWhiteSpace(value) Then
                Return Nothing
            End If
            Return value.Trim().ToUpperInvariant()
        End Function

        ''' <summary>
        ''' The calendar date of the value as it was written, without converting it to another
        ''' offset; Nothing stays Nothing.
        ''' </summary>
        <Extension()> _
        Public Function GetDateOnly(ByVal value As DateTimeOffset?) As Date?
            If Not value.HasValue Then
                Return Nothing
            End If
            Return value.Value.Date
        End Function

        ''' <summary>
        ''' Converts both values to their calendar dates and compares those: two values on the same
        ''' day are equal whatever their time or offset. Two missing values are equal; a missing
        ''' value never equals a present one.
        ''' </summary>
        <Extension()> _
        Public Function NullableDTOConvertAndEquals(ByVal value As DateTimeOffset?, ByVal other As DateTimeOffset?) As Boolean
            If Not value.HasValue OrElse Not other.HasValue Then
                Return value.HasValue = other.HasValue
            End If
            Return value.Value.Date = other.Value.Date
        End Function

        ''' <summary>
        ''' Reads a date and time written with an offset, such as '2011-01-15T09:00:43-07:00', and
        ''' gives the date and time as written (2011-01-15 09:00:43), without applying the offset.
        ''' Text without an offset is read as it stands. A blank or unreadable text gives Nothing.
        ''' </summary>
        <Extension()> _
        Public Function ToDateFromDTOWithoutOffset(ByVal value As String) As Date?
            If String.IsNullOrWhiteSpace(value) Then
                Return Nothing
            End If
            Dim parsed As DateTimeOffset
            If DateTimeOffset.TryParse(value.Trim(), CultureInfo.InvariantCulture, DateTimeStyles.AssumeLocal, parsed) _
                    OrElse DateTimeOffset.TryParse(value.Trim(), CultureInfo.CurrentCulture, DateTimeStyles.AssumeLocal, parsed) Then
                Return parsed.DateTime
            End If
            Return Nothing
        End Function

    End Module

End Namespace
