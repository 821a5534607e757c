Imports TALMEBEX.CodeController
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.RiskController.Interface.BusinessEntities
Imports TALMEBEX.RiskController.Interface.Services

Namespace RiskController

    ''' <summary>
    ''' Serves the risk codes of risks.tsv (ID, ParticipantRiskCd, Name, ActiveIn; in code order)
    ''' with the rows of riskpriorities.tsv (ParticipantRiskCd, ParticipantTypeCd, Status,
    ''' HighRiskIn); every priority row must name a risk of risks.tsv.
    ''' </summary>
    Public Class RiskService
        Implements IRiskService

        Private Const DataFolder As String = "RiskController"

        ''' <summary>
        ''' One line of risks.tsv together with its priority rows. Every GetRisks result reuses the
        ''' objects in Priorities.
        ''' </summary>
        Private Class RiskRow
            Public ID As Guid
            Public Code As String
            Public Name As String
            Public ActiveIn As Boolean
            Public ReadOnly Priorities As New List(Of cParticipantRiskCodePriority)
        End Class

        ''' <summary>
        ''' Filled once by the constructor in file order; GetRisks only reads it.
        ''' </summary>
        Private ReadOnly _risks As New List(Of RiskRow)

        Public Sub New()
            Dim risks As New ReferenceDataFile(DataFolder, "risks.tsv")
            For Each row As Dictionary(Of String, String) In risks.Rows
                _risks.Add(New RiskRow With {.ID = risks.Identifier(row, "ID").Value, .Code = risks.Text(row, "ParticipantRiskCd"), _
                                             .Name = risks.Text(row, "Name"), .ActiveIn = risks.Flag(row, "ActiveIn")})
            Next
            ' Priorities are read after all risks so each row can be matched to its risk by code.
            ' A code missing from risks.tsv stops construction with InvalidDataException. Every
            ' row is kept in file order, so one risk can hold several rows for the same category.
            Dim priorities As New ReferenceDataFile(DataFolder, "riskpriorities.tsv")
            For Each row As Dictionary(Of String, String) In priorities.Rows
                Dim code As String = priorities.Text(row, "ParticipantRiskCd")
                ' FirstOrDefault attaches the row to the first matching risk in file order, so if
                ' two risks share a code, the later one gets no priority rows.
                Dim risk As RiskRow = _risks.FirstOrDefault(Function(r) r.Code = code)
                If risk Is Nothing Then
                    Throw New IO.InvalidDataException("riskpriorities.tsv names the unknown risk " & code & ".")
                End If
                risk.Priorities.Add(New cParticipantRiskCodePriority(priorities.Text(row, "ParticipantTypeCd"), priorities.Text(row, "Status"), _
                                                                     priorities.Flag(row, "HighRiskIn")))
            Next
        End Sub

        ''' <summary>
        ''' Builds new risk objects on each call but reuses the priority rows. With activeOnly
        ''' False, retired codes appear with their rows.
        ''' </summary>
        Public Function GetRisks(ByVal activeOnly As Boolean) As ClientList(Of cParticipantRiskCode) Implements IRiskService.GetRisks
            Dim result As New ClientList(Of cParticipantRiskCode)
            For Each risk As RiskRow In _risks.Where(Function(r) r.ActiveIn OrElse Not activeOnly)
                Dim built As New cParticipantRiskCode(risk.ID, risk.Code, risk.Name)
                ' The priority rows cannot change, so the lists share them.
                built.cParticipantRiskCodePriorityList.AddRange(risk.Priorities)
                result.Add(built)
            Next
            Return result
        End Function

    End Class

End Namespace
