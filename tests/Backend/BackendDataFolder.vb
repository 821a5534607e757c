Imports System.IO

''' <summary>
''' A temporary data folder for the clinic back end stand-in, holding the files a test writes;
''' deleted on Dispose.
''' </summary>
Public NotInheritable Class BackendDataFolder
    Implements IDisposable

    Private ReadOnly _path As String

    Public Sub New()
        _path = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "backend-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_path)
    End Sub

    Public ReadOnly Property Path() As String
        Get
            Return _path
        End Get
    End Property

    ''' <summary>
    ''' Writes a data file: the lines given, their cells separated by "|" here for readability.
    ''' </summary>
    Public Sub Write(ByVal fileName As String, ByVal ParamArray lines As String())
        File.WriteAllLines(System.IO.Path.Combine(_path, fileName), lines.Select(Function(line) line.Replace("|", ControlChars.Tab)))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_path, True)
    End Sub

End Class
