Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services

Namespace CodeController

    ''' <summary>
    ''' Serves the code tables from codes.tsv (columns CodeType, AssignedCd, LongDc, ActiveIn),
    ''' the codes of each type in the order of the file. The code types in it: 1 participant
    ''' category, 3 organization (referral) type, 34 breastfeeding status, 116 follow-up, 117 to
    ''' 125 the conditions of risks 341, 342, 346, 348, 349, 351, 352, 358 and 360, 133 sex,
    ''' 156 yes / no, 202 hide reason, 203 orientation.
    ''' </summary>
    Public Class CodeService
        Implements ICodeService

        Private Const DataFolder As String = "CodeController"
        Private Const DataFile As String = "codes.tsv"

        Private ReadOnly _codesByType As New Dictionary(Of Integer, List(Of cCode))

        Public Sub New()
            Dim file As New ReferenceDataFile(DataFolder, DataFile)
            For Each row As Dictionary(Of String, String) In file.Rows
                Dim codeType As Integer = file.WholeNumber(row, "CodeType").Value
                If Not _codesByType.ContainsKey(codeType) Then
                    _codesByType.Add(codeType, New List(Of cCode))
                End If
                _codesByType(codeType).Add(New cCode(file.Text(row, "AssignedCd"), file.Text(row, "LongDc"), file.Flag(row, "ActiveIn")))
            Next
        End Sub

        Public Function GetCodeList(ByVal codeTypeKey As Integer) As cCodeType Implements ICodeService.GetCodeList
            Return GetCodeList(codeTypeKey, False, False)
        End Function

        Public Function GetCodeList(ByVal codeTypeKey As Integer, ByVal includeBlank As Boolean) As cCodeType Implements ICodeService.GetCodeList
            Return GetCodeList(codeTypeKey, includeBlank, False)
        End Function

        ''' <summary>
        ''' Every call builds a new list, so a caller that adds to or sorts its list leaves the
        ''' table alone.
        ''' </summary>
        Public Function GetCodeList(ByVal codeTypeKey As Integer, ByVal includeBlank As Boolean, ByVal activeOnly As Boolean) As cCodeType Implements ICodeService.GetCodeList
            Dim codes As New List(Of cCode)
            If includeBlank Then
                codes.Add(New cCode(String.Empty, String.Empty, True))
            End If
            If _codesByType.ContainsKey(codeTypeKey) Then
                codes.AddRange(_codesByType(codeTypeKey).Where(Function(code) code.ActiveIn OrElse Not activeOnly))
            End If
            Return New cCodeType(codes)
        End Function

        Public Function GetCodeDescription(ByVal codeTypeKey As Integer, ByVal assignedCd As String) As String Implements ICodeService.GetCodeDescription
            If assignedCd Is Nothing OrElse Not _codesByType.ContainsKey(codeTypeKey) Then
                Return String.Empty
            End If
            Dim found As cCode = _codesByType(codeTypeKey).FirstOrDefault(Function(code) String.Equals(code.AssignedCd, assignedCd.Trim(), StringComparison.OrdinalIgnoreCase))
            Return If(found Is Nothing, String.Empty, found.LongDc)
        End Function

    End Class

End Namespace
