' Part of the stand-in for the clinic back end (see ClinicBackendService): its data files.
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace Backend

    ''' <summary>
    ''' A tab-separated data file of the back end stand-in: a header line naming the columns, then
    ''' one row per line. Blank lines are skipped; an empty cell is no value. Dates are written
    ''' yyyy-MM-dd.
    ''' </summary>
    Friend Class DataFile

        Private ReadOnly _columns As String()
        Private ReadOnly _rows As New List(Of String())

        Private Sub New(ByVal columns As String())
            _columns = columns
        End Sub

        Public Shared Function Read(ByVal filePath As String) As DataFile
            Dim lines As String() = File.ReadAllLines(filePath, Encoding.UTF8)
            If lines.Length = 0 Then
                Throw New InvalidDataException(filePath & " has no header line.")
            End If
            Dim data As New DataFile(lines(0).Split(ControlChars.Tab).Select(Function(name) name.Trim()).ToArray())
            For index As Integer = 1 To lines.Length - 1
                If lines(index).Trim().Length = 0 Then
                    Continue For
                End If
                Dim cells As String() = lines(index).Split(ControlChars.Tab)
                If cells.Length <> data._columns.Length Then
                    Throw New InvalidDataException(filePath & " line " & (index + 1) & " has " & cells.Length & " cells for " & data._columns.Length & " columns.")
                End If
                data._rows.Add(cells)
            Next
            Return data
        End Function

        Public ReadOnly Property Rows() As List(Of String())
            Get
                Return _rows
            End Get
        End Property

        ''' <summary>
        ''' Writes the header and the rows back to the file.
        ''' </summary>
        Public Sub Write(ByVal filePath As String)
            Dim lines As New List(Of String)
            lines.Add(String.Join(ControlChars.Tab, _columns))
            lines.AddRange(_rows.Select(Function(row) String.Join(ControlChars.Tab, row)))
            File.WriteAllLines(filePath, lines, New UTF8Encoding(False))
        End Sub

        Public Function GetText(ByVal row As String(), ByVal column As String) As String
            Dim index As Integer = Array.IndexOf(_columns, column)
            If index < 0 Then
                Throw New InvalidDataException("The data file has no column " & column & ".")
            End If
            Return row(index).Trim()
        End Function

        Public Function GetInteger(ByVal row As String(), ByVal column As String) As Integer
            Return Integer.Parse(GetText(row, column), CultureInfo.InvariantCulture)
        End Function

        Public Function GetGuid(ByVal row As String(), ByVal column As String) As Guid
            Return Guid.Parse(GetText(row, column))
        End Function

        Public Function GetDate(ByVal row As String(), ByVal column As String) As Date?
            Dim text As String = GetText(row, column)
            If text.Length = 0 Then
                Return Nothing
            End If
            Return Date.ParseExact(text, "yyyy-MM-dd", CultureInfo.InvariantCulture)
        End Function

    End Class

End Namespace
