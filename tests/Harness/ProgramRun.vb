Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.ClinicServer.Backend
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.Shell

''' <summary>
''' A run of the program as the shell starts it: the shell's own root work item and services (the
''' back end over a copy of its data, so saves stay in the test), the module loaded through its
''' initializer and the sample family loaded, with member memberIndex current.
''' </summary>
Public Class ProgramRun

    ''' <summary>
    ''' The day the sample family's dates were written for; a run moves them by the days since, so
    ''' ages and "recent" records stay as written.
    ''' </summary>
    Private Shared ReadOnly SampleWrittenOn As New Date(2026, 12, 16)

    Private ReadOnly _root As WorkItem
    Private ReadOnly _backendFolder As String

    Public Sub New(Optional ByVal memberIndex As Integer = 0)
        _backendFolder = Path.Combine(Path.GetTempPath(), "talmebex-backend-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(_backendFolder)
        For Each file As String In Directory.GetFiles(ClinicBackendService.ShippedDataFolder)
            IO.File.Copy(file, Path.Combine(_backendFolder, Path.GetFileName(file)))
        Next
        _root = Program.CreateRootWorkItem()
        Program.AddServices(_root, _backendFolder)
        Program.LoadModule(_root)
        Program.LoadFamily(_root, SampleFamily(), memberIndex)
    End Sub

    Public ReadOnly Property Root() As WorkItem
        Get
            Return _root
        End Get
    End Property

    Public ReadOnly Property Data() As IClinicServicesDataModuleService
        Get
            Return _root.Services.Get(Of IClinicServicesDataModuleService)(True)
        End Get
    End Property

    Public ReadOnly Property BackendFolder() As String
        Get
            Return _backendFolder
        End Get
    End Property

    ''' <summary>
    ''' Publishes the topic as the shell does, while Dialogs serves the dialogs expected.
    ''' </summary>
    Public Sub Publish(ByVal topic As String, Optional ByVal further As String = Nothing)
        Dialogs.Drive(Sub() Program.Publish(_root, topic, further))
    End Sub

    ''' <summary>
    ''' The sample family the start ships with, its dates moved to today.
    ''' </summary>
    Public Shared Function SampleFamily() As String
        Dim dataFolder As String = Path.GetDirectoryName(ClinicBackendService.ShippedDataFolder)
        Dim json As String = IO.File.ReadAllText(Path.Combine(dataFolder, "family.json"))
        Dim days As Integer = (Date.Today - SampleWrittenOn).Days
        Return Regex.Replace(json, "\d{4}-\d{2}-\d{2}(?=T\d{2}:\d{2})", _
            Function(m) Date.ParseExact(m.Value, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture).AddDays(days).ToString("yyyy-MM-dd"))
    End Function

End Class
