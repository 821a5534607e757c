' Stand-in for the report server behind IUIOutputService: it prints nothing, it records each
' request (report number and parameters) as one line of a log file that a run can read, and says
' so on standard error (standard output carries the family the start writes back).
Imports System.IO
Imports System.Text
Imports TALMEBEX.UIOutPutController.Interface.Services

Namespace Reports

    Public Class UIOutputService
        Implements IUIOutputService

        ''' <summary>
        ''' The environment variable that names the log file.
        ''' </summary>
        Public Const LogVariable As String = "TALMEBEX_REPORTS"

        ''' <summary>
        ''' The log file: the path in TALMEBEX_REPORTS when it is set, else reports.log in the
        ''' system's temporary folder.
        ''' </summary>
        Public Shared Function LogPath() As String
            Dim configured As String = Environment.GetEnvironmentVariable(LogVariable)
            If Not String.IsNullOrWhiteSpace(configured) Then
                Return configured
            End If
            Return Path.Combine(Path.GetTempPath(), "reports.log")
        End Function

        ''' <summary>
        ''' Appends one tab-separated line: the time (ISO 8601), the report number, then
        ''' name=value for each parameter in the order given (tabs and line breaks in a value
        ''' become spaces).
        ''' </summary>
        Public Sub PrintUIOutput(ByVal reportNumber As Integer, ByVal parameters As Dictionary(Of Object, Object)) Implements IUIOutputService.PrintUIOutput
            Dim cells As New List(Of String)
            cells.Add(DateTimeOffset.Now.ToString("o"))
            cells.Add(reportNumber.ToString())
            If parameters IsNot Nothing Then
                For Each parameter As KeyValuePair(Of Object, Object) In parameters
                    cells.Add(Clean(Convert.ToString(parameter.Key)) & "=" & Clean(Convert.ToString(parameter.Value)))
                Next
            End If
            Dim target As String = LogPath()
            File.AppendAllText(target, String.Join(ControlChars.Tab, cells) & Environment.NewLine, New UTF8Encoding(False))
            Console.Error.WriteLine("[report server] report " & reportNumber.ToString() & " requested (" & String.Join(", ", cells.Skip(2)) & "); recorded in " & target)
        End Sub

        Private Shared Function Clean(ByVal value As String) As String
            Return If(value, String.Empty).Replace(ControlChars.Tab, " "c).Replace(ControlChars.Cr, " "c).Replace(ControlChars.Lf, " "c)
        End Function

    End Class

End Namespace
