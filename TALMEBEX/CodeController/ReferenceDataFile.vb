Imports System.IO
Imports System.Reflection
Imports System.Text

Namespace CodeController

    ''' <summary>
    ''' Reads one of the tab-separated reference data files that ship embedded in this assembly
    ''' beside the controller that serves them (the code, message, parameter, nutrition, agency,
    ''' risk and organization controllers all read theirs through it). The first line names the
    ''' columns; every other non-empty line is one row. A blank cell reads as Nothing.
    ''' </summary>
    Friend NotInheritable Class ReferenceDataFile

        Private ReadOnly _resourceName As String
        Private ReadOnly _rows As New List(Of Dictionary(Of String, String))

        ''' <summary>
        ''' folder is the controller's folder under TALMEBEX/ (e.g. "CodeController"), fileName
        ''' the file in it (e.g. "codes.tsv"); the resource is TALMEBEX.&lt;folder&gt;.&lt;file&gt;.
        ''' </summary>
        Public Sub New(ByVal folder As String, ByVal fileName As String)
            Dim owner As Assembly = GetType(ReferenceDataFile).Assembly
            _resourceName = "TALMEBEX." & folder.Replace("/"c, "."c) & "." & fileName
            If owner.GetManifestResourceInfo(_resourceName) Is Nothing Then
                Throw New InvalidOperationException("The reference data file " & folder & "/" & fileName & " is not embedded in " & owner.GetName().Name & ".")
            End If
            Dim stream As Stream = owner.GetManifestResourceStream(_resourceName)
            Using reader As New StreamReader(stream, Encoding.UTF8)
                Dim headerLine As String = reader.ReadLine()
                If headerLine Is Nothing Then
                    Throw New InvalidDataException("The reference data file " & _resourceName & " has no header line.")
                End If
                Dim columns As String() = headerLine.Split(ControlChars.Tab)
                Dim lineNumber As Integer = 1
                Dim line As String = reader.ReadLine()
                While line IsNot Nothing
                    lineNumber += 1
                    If line.Trim().Length > 0 Then
                        Dim cells As String() = line.Split(ControlChars.Tab)
                        If cells.Length > columns.Length Then
                            Throw New InvalidDataException(_resourceName & " line " & lineNumber & " has " & cells.Length & " cells for " & columns.Length & " columns.")
                        End If
                        Dim row As New Dictionary(Of String, String)(StringComparer.Ordinal)
                        For i As Integer = 0 To columns.Length - 1
                            Dim cell As String = If(i < cells.Length, cells(i).Trim(), String.Empty)
                            row(columns(i).Trim()) = If(cell.Length = 0, Nothing, cell)
                        Next
                        _rows.Add(row)
                    End If
                    line = reader.ReadLine()
                End While
            End Using
        End Sub

        Public ReadOnly Property Rows() As List(Of Dictionary(Of String, String))
            Get
                Return _rows
            End Get
        End Property

        ''' <summary>
        ''' The cell's text, or Nothing when it is blank.
        ''' </summary>
        Public Function Text(ByVal row As Dictionary(Of String, String), ByVal column As String) As String
            If Not row.ContainsKey(column) Then
                Throw New InvalidDataException(_resourceName & " has no column " & column & ".")
            End If
            Return row(column)
        End Function

        ''' <summary>
        ''' A YES / NO cell; a blank cell reads as NO.
        ''' </summary>
        Public Function Flag(ByVal row As Dictionary(Of String, String), ByVal column As String) As Boolean
            Dim value As String = Text(row, column)
            If value Is Nothing OrElse String.Equals(value, "NO", StringComparison.OrdinalIgnoreCase) Then
                Return False
            End If
            If String.Equals(value, "YES", StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
            Throw New InvalidDataException(_resourceName & ": " & column & " holds " & value & " where YES or NO is expected.")
        End Function

        ''' <summary>
        ''' A whole-number cell; a blank cell reads as no value.
        ''' </summary>
        Public Function WholeNumber(ByVal row As Dictionary(Of String, String), ByVal column As String) As Integer?
            Dim value As String = Text(row, column)
            If value Is Nothing Then
                Return Nothing
            End If
            Return Integer.Parse(value, Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' A Guid cell; a blank cell reads as no value.
        ''' </summary>
        Public Function Identifier(ByVal row As Dictionary(Of String, String), ByVal column As String) As Guid?
            Dim value As String = Text(row, column)
            If value Is Nothing Then
                Return Nothing
            End If
            Return Guid.Parse(value)
        End Function

    End Class

End Namespace
