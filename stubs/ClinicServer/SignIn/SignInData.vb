' Part of the stand-in for sign-in (see LoginService and SecurityService): its data files.
Imports System.IO
Imports System.Text

Namespace SignIn

    ''' <summary>
    ''' The sign-in stand-in's data, from data/signin/ beside this assembly:
    ''' staff.tsv (StfpID, Name, SignedOnIn: YES on the one staff member who is signed on) and
    ''' unitpermissions.tsv (StfpID, UnitName, LA_ID, CLN_ID, CanExecute; a blank LA_ID or CLN_ID
    ''' holds for every local agency or clinic). Tab-separated, header line first.
    ''' </summary>
    Friend NotInheritable Class SignInData

        Public Class Permission
            Public StfpID As Guid
            Public UnitName As String
            Public LocalAgencyId As Guid?
            Public ClinicId As Guid?
            Public CanExecute As Boolean
        End Class

        Private ReadOnly _staffNames As New Dictionary(Of Guid, String)
        Private ReadOnly _permissions As New List(Of Permission)
        Private _signedOnStfpID As Guid

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The data folder: data/signin/ next to this assembly's original file (not a shadow
        ''' copy a test runner may load it from).
        ''' </summary>
        Public Shared Function DefaultFolder() As String
            Dim assemblyPath As String = New Uri(GetType(SignInData).Assembly.CodeBase).LocalPath
            Return Path.Combine(Path.GetDirectoryName(assemblyPath), "data", "signin")
        End Function

        Public Shared Function Load(ByVal folder As String) As SignInData
            Dim data As New SignInData
            Dim signedOn As New List(Of Guid)
            For Each row As Dictionary(Of String, String) In ReadRows(Path.Combine(folder, "staff.tsv"))
                Dim stfpId As Guid = Guid.Parse(row("StfpID"))
                data._staffNames.Add(stfpId, row("Name"))
                If String.Equals(row("SignedOnIn"), "YES", StringComparison.OrdinalIgnoreCase) Then
                    signedOn.Add(stfpId)
                End If
            Next
            If signedOn.Count <> 1 Then
                Throw New InvalidDataException("staff.tsv must mark exactly one staff member SignedOnIn YES; it marks " & signedOn.Count & ".")
            End If
            data._signedOnStfpID = signedOn(0)
            For Each row As Dictionary(Of String, String) In ReadRows(Path.Combine(folder, "unitpermissions.tsv"))
                data._permissions.Add(New Permission With {.StfpID = Guid.Parse(row("StfpID")), .UnitName = row("UnitName"), _
                                                           .LocalAgencyId = If(row("LA_ID").Length = 0, CType(Nothing, Guid?), Guid.Parse(row("LA_ID"))), _
                                                           .ClinicId = If(row("CLN_ID").Length = 0, CType(Nothing, Guid?), Guid.Parse(row("CLN_ID"))), _
                                                           .CanExecute = String.Equals(row("CanExecute"), "YES", StringComparison.OrdinalIgnoreCase)})
            Next
            Return data
        End Function

        ''' <summary>
        ''' The rows of a tab-separated file by column name, cells trimmed.
        ''' </summary>
        Private Shared Function ReadRows(ByVal filePath As String) As List(Of Dictionary(Of String, String))
            Dim lines As String() = File.ReadAllLines(filePath, Encoding.UTF8)
            If lines.Length = 0 Then
                Throw New InvalidDataException(filePath & " has no header line.")
            End If
            Dim columns As String() = lines(0).Split(ControlChars.Tab).Select(Function(name) name.Trim()).ToArray()
            Dim rows As New List(Of Dictionary(Of String, String))
            For index As Integer = 1 To lines.Length - 1
                If lines(index).Trim().Length = 0 Then
                    Continue For
                End If
                Dim cells As String() = lines(index).Split(ControlChars.Tab)
                If cells.Length <> columns.Length Then
                    Throw New InvalidDataException(filePath & " line " & (index + 1) & " has " & cells.Length & " cells for " & columns.Length & " columns.")
                End If
                Dim row As New Dictionary(Of String, String)
                For column As Integer = 0 To columns.Length - 1
                    row(columns(column)) = cells(column).Trim()
                Next
                rows.Add(row)
            Next
            Return rows
        End Function

        Public ReadOnly Property SignedOnStfpID() As Guid
            Get
                Return _signedOnStfpID
            End Get
        End Property

        Public ReadOnly Property StaffNames() As Dictionary(Of Guid, String)
            Get
                Return _staffNames
            End Get
        End Property

        Public ReadOnly Property Permissions() As List(Of Permission)
            Get
                Return _permissions
            End Get
        End Property

    End Class

End Namespace
