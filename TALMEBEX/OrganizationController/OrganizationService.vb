Imports TALMEBEX.CodeController
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.OrganizationController.Interface.BusinessEntities
Imports TALMEBEX.OrganizationController.Interface.Services

Namespace OrganizationController

    ''' <summary>
    ''' Serves the organizations of organizations.tsv (ID, Name, ActiveIn).
    ''' </summary>
    Public Class OrganizationService
        Implements IOrganizationService

        Private Const DataFolder As String = "OrganizationController"
        Private Const DataFile As String = "organizations.tsv"

        ''' <summary>
        ''' Each organization paired with its ActiveIn flag, in file order. The flag stays here
        ''' rather than on the public object, and only GetOrganizations reads it.
        ''' </summary>
        Private ReadOnly _organizations As New List(Of KeyValuePair(Of cOrganizationReadOnly, Boolean))

        Public Sub New()
            ' Read once at construction; an ID that Identifier cannot give makes .Value throw, so
            ' the service is not created from such a row.
            Dim file As New ReferenceDataFile(DataFolder, DataFile)
            For Each row As Dictionary(Of String, String) In file.Rows
                _organizations.Add(New KeyValuePair(Of cOrganizationReadOnly, Boolean)( _
                    New cOrganizationReadOnly(file.Identifier(row, "ID").Value, file.Text(row, "Name")), file.Flag(row, "ActiveIn")))
            Next
        End Sub

        ''' <summary>
        ''' A new list each call; the organizations themselves cannot change, so the lists share
        ''' them.
        ''' </summary>
        Public Function GetOrganizations(ByVal activeOnly As Boolean) As ClientList(Of cOrganizationReadOnly) Implements IOrganizationService.GetOrganizations
            ' Keeps entries whose flag is True, or all of them when activeOnly is False. For
            ' example, rows A active and B retired give [A] or [A, B].
            Return New ClientList(Of cOrganizationReadOnly)(_organizations.Where(Function(entry) entry.Value OrElse Not activeOnly).Select(Function(entry) entry.Key))
        End Function

    End Class

End Namespace
