' Stand-in for the clinic back end: the servers behind the client contracts
' ClinicProxyService.IClinicProxyService (rosters of unused family and person IDs, state-wide
' dual participant search) and SystemAdminCSProxyService.ISystemAdminClinicService.
' It works over its own tab-separated data files (see DataFile), read on every call, and writes
' the roster files back when a roster is saved.
Imports System.IO
Imports System.Text.RegularExpressions
Imports TALMEBEX.ClinicProxyService
Imports TALMEBEX.SystemAdminCSProxyService
Imports TALMEBEX.Services.ClinicServices.BusinessObjects

Namespace Backend

    ''' <summary>
    ''' The clinic back end over the files of one data folder: familyroster.tsv,
    ''' memberroster.tsv and participants.tsv.
    ''' </summary>
    Public Class ClinicBackendService
        Implements IClinicProxyService, ISystemAdminClinicService

        Private Const FamilyRosterFile As String = "familyroster.tsv"
        Private Const MemberRosterFile As String = "memberroster.tsv"
        Private Const ParticipantsFile As String = "participants.tsv"

        Private ReadOnly _dataFolder As String
        Private ReadOnly _maxSearchResults As Integer
        Private ReadOnly _saveLock As New Object

        ''' <summary>
        ''' dataFolder: the folder that holds the back end's data files (ShippedDataFolder, or a
        ''' copy of it where saves may write). maxSearchResults: the most participants one dual
        ''' participant search returns; the program passes the value of the system parameter
        ''' ClinicServices.MaxSearchResults, which the search screen compares the count with.
        ''' </summary>
        Public Sub New(ByVal dataFolder As String, ByVal maxSearchResults As Integer)
            If Not Directory.Exists(dataFolder) Then
                Throw New DirectoryNotFoundException("The back end's data folder " & dataFolder & " does not exist.")
            End If
            If maxSearchResults < 1 Then
                Throw New ArgumentOutOfRangeException("maxSearchResults", maxSearchResults, "At least one search result must be allowed.")
            End If
            _dataFolder = dataFolder
            _maxSearchResults = maxSearchResults
        End Sub

        ''' <summary>
        ''' The data folder shipped with this assembly: data/backend beside it (beside the file the
        ''' assembly was loaded from, which a test runner's shadow copy is not).
        ''' </summary>
        Public Shared ReadOnly Property ShippedDataFolder() As String
            Get
                Dim assemblyFile As String = New Uri(GetType(ClinicBackendService).Assembly.CodeBase).LocalPath
                Return Path.Combine(Path.GetDirectoryName(assemblyFile), "data", "backend")
            End Get
        End Property

#Region " Rosters "

        Public Function GetRosterFamilyIds(ByVal clinicID As Guid) As FamilyRosterDatasetEntity Implements IClinicProxyService.GetRosterFamilyIds
            Dim roster As New FamilyRosterDatasetEntity
            For Each id As Integer In ReadRoster(FamilyRosterFile, "FFFamilyID", clinicID)
                Dim row As New ClinicRosterFamilyEntity
                row.FFFamilyID = id
                roster.ClinicRosterFamilies.Add(row)
            Next
            Return roster
        End Function

        ''' <summary>
        ''' Drops the rows marked deleted from the clinic's family roster. Refused (Nothing, nothing
        ''' written) when one of them is not on the roster any more. The stand-in does not check
        ''' the roster's session ID.
        ''' </summary>
        Public Function SaveRosterFamilyIds(ByVal clinicID As Guid, ByVal roster As FamilyRosterDatasetEntity) As FamilyRosterDatasetEntity Implements IClinicProxyService.SaveRosterFamilyIds
            If roster Is Nothing Then
                Throw New ArgumentNullException("roster")
            End If
            Dim deleted As IEnumerable(Of Integer) = roster.ClinicRosterFamilies.Where(Function(row) row.IsDeleted).Select(Function(row) row.FFFamilyID)
            If Not DropFromRoster(FamilyRosterFile, "FFFamilyID", clinicID, deleted) Then
                Return Nothing
            End If
            Return GetRosterFamilyIds(clinicID)
        End Function

        Public Function GetRosterMemberIds(ByVal clinicID As Guid) As MemberRosterDatasetEntity Implements IClinicProxyService.GetRosterMemberIds
            Dim roster As New MemberRosterDatasetEntity
            For Each id As Integer In ReadRoster(MemberRosterFile, "FFMemberID", clinicID)
                Dim row As New ClinicRosterMemberEntity
                row.FFMemberID = id
                roster.ClinicRosterMembers.Add(row)
            Next
            Return roster
        End Function

        ''' <summary>
        ''' Drops the rows marked deleted from the clinic's member roster. Refused (Nothing, nothing
        ''' written) when one of them is not on the roster any more.
        ''' </summary>
        Public Function SaveRosterMemberIds(ByVal clinicID As Guid, ByVal roster As MemberRosterDatasetEntity) As MemberRosterDatasetEntity Implements IClinicProxyService.SaveRosterMemberIds
            If roster Is Nothing Then
                Throw New ArgumentNullException("roster")
            End If
            Dim deleted As IEnumerable(Of Integer) = roster.ClinicRosterMembers.Where(Function(row) row.IsDeleted).Select(Function(row) row.FFMemberID)
            If Not DropFromRoster(MemberRosterFile, "FFMemberID", clinicID, deleted) Then
                Return Nothing
            End If
            Return GetRosterMemberIds(clinicID)
        End Function

        ''' <summary>
        ''' The IDs of the clinic's roster in a roster file (columns ClinicID and the ID column),
        ''' in file order.
        ''' </summary>
        Private Function ReadRoster(ByVal fileName As String, ByVal idColumn As String, ByVal clinicID As Guid) As List(Of Integer)
            Dim file As DataFile = DataFile.Read(Path.Combine(_dataFolder, fileName))
            Return file.Rows.Where(Function(row) file.GetGuid(row, "ClinicID") = clinicID).Select(Function(row) file.GetInteger(row, idColumn)).ToList()
        End Function

        ''' <summary>
        ''' Takes the IDs off the clinic's roster and writes the roster file back. False, with
        ''' nothing written, when an ID is not on the roster.
        ''' </summary>
        Private Function DropFromRoster(ByVal fileName As String, ByVal idColumn As String, ByVal clinicID As Guid, ByVal ids As IEnumerable(Of Integer)) As Boolean
            SyncLock _saveLock
                Dim filePath As String = Path.Combine(_dataFolder, fileName)
                Dim file As DataFile = DataFile.Read(filePath)
                Dim onRoster As Func(Of String(), Boolean) = Function(row) file.GetGuid(row, "ClinicID") = clinicID
                Dim present As New HashSet(Of Integer)(file.Rows.Where(onRoster).Select(Function(row) file.GetInteger(row, idColumn)))
                Dim dropping As New HashSet(Of Integer)(ids)
                If Not dropping.IsSubsetOf(present) Then
                    Return False
                End If
                file.Rows.RemoveAll(Function(row) onRoster(row) AndAlso dropping.Contains(file.GetInteger(row, idColumn)))
                file.Write(filePath)
                Return True
            End SyncLock
        End Function

#End Region

#Region " Dual participant search "

        ''' <summary>
        ''' Searches participants.tsv, the participants of every clinic of the state. See
        ''' IClinicProxyService.DualParticipantSearch for the rules. A date of birth equal to
        ''' Date.MinValue does not restrict the search (the screen shows no date criterion for it).
        ''' </summary>
        Public Function DualParticipantSearch(ByVal firstName As String, ByVal firstWild As Boolean, ByVal lastName As String, ByVal lastWild As Boolean, ByVal sex As String, ByVal dateOfBirth As Date?) As DualParticipantSearchDatasetEntity Implements IClinicProxyService.DualParticipantSearch
            Dim file As DataFile = DataFile.Read(Path.Combine(_dataFolder, ParticipantsFile))
            Dim found As IEnumerable(Of String()) = file.Rows.Where(Function(row) _
                NameMatches(firstName, firstWild, file.GetText(row, "FirstName")) AndAlso _
                NameMatches(lastName, lastWild, file.GetText(row, "LastName")) AndAlso _
                SexMatches(sex, file.GetText(row, "SexCd")) AndAlso _
                BirthDateMatches(dateOfBirth, file.GetDate(row, "BirthDt")))

            Dim result As New DualParticipantSearchDatasetEntity
            For Each row As String() In found _
                    .OrderBy(Function(r) file.GetText(r, "LastName"), StringComparer.OrdinalIgnoreCase) _
                    .ThenBy(Function(r) file.GetText(r, "FirstName"), StringComparer.OrdinalIgnoreCase) _
                    .ThenBy(Function(r) file.GetInteger(r, "FFFamilyID")) _
                    .ThenBy(Function(r) file.GetInteger(r, "FFMemberID")) _
                    .Take(_maxSearchResults)
                Dim participant As New DualParticipantSearchEntity
                participant.FFFamilyID = file.GetInteger(row, "FFFamilyID")
                participant.FFMemberID = file.GetInteger(row, "FFMemberID")
                participant.FirstName = file.GetText(row, "FirstName")
                participant.MiddleName = file.GetText(row, "MiddleName")
                participant.LastName = file.GetText(row, "LastName")
                participant.BirthDt = file.GetDate(row, "BirthDt")
                participant.CategoryDc = file.GetText(row, "Category")
                participant.WICStatusDc = file.GetText(row, "WICStatus")
                participant.EndorserFirstName = file.GetText(row, "EndorserFirstName")
                participant.EndorserLastName = file.GetText(row, "EndorserLastName")
                result.DualParticipantSearches.Add(participant)
            Next
            Return result
        End Function

        ''' <summary>
        ''' A blank criterion matches any name. With the wild flag, % in the criterion stands for
        ''' any run of characters; without it the names must be equal. Case and surrounding blanks
        ''' do not count.
        ''' </summary>
        Private Shared Function NameMatches(ByVal criterion As String, ByVal isWild As Boolean, ByVal name As String) As Boolean
            If String.IsNullOrWhiteSpace(criterion) Then
                Return True
            End If
            Dim value As String = If(name, String.Empty).Trim()
            If isWild Then
                Dim pattern As String = "^" & String.Join(".*", criterion.Trim().Split("%"c).Select(Function(part) Regex.Escape(part))) & "$"
                Return Regex.IsMatch(value, pattern, RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant Or RegexOptions.Singleline)
            End If
            Return String.Equals(value, criterion.Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function SexMatches(ByVal sex As String, ByVal sexCd As String) As Boolean
            If String.IsNullOrWhiteSpace(sex) Then
                Return True
            End If
            Return String.Equals(sex.Trim(), If(sexCd, String.Empty).Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function BirthDateMatches(ByVal dateOfBirth As Date?, ByVal birthDt As Date?) As Boolean
            If Not dateOfBirth.HasValue OrElse dateOfBirth.Value = Date.MinValue Then
                Return True
            End If
            Return birthDt.HasValue AndAlso birthDt.Value.Date = dateOfBirth.Value.Date
        End Function

#End Region

    End Class

End Namespace
