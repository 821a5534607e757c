Imports TALMEBEX.CodeController
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.Services

Namespace ErrorMessageController

    ''' <summary>
    ''' Serves the message texts of errormessages.tsv (columns PublicErrorCd, PublicErrorDc).
    ''' </summary>
    Public Class ErrorMessageService
        Implements IErrorMessageService

        ''' <summary>
        ''' Reads the embedded message file once, when the service is built, into a table from
        ''' message number to text, which each lookup then reads.
        ''' </summary>
        Private Const DataFolder As String = "ErrorMessageController"
        Private Const DataFile As String = "errormessages.tsv"

        Private ReadOnly _texts As New Dictionary(Of Integer, String)

        Public Sub New()
            Dim file As New ReferenceDataFile(DataFolder, DataFile)
            For Each row As Dictionary(Of String, String) In file.Rows
                ' A repeated number makes Add throw and a blank PublicErrorCd makes Value throw,
                ' so construction fails on either; a blank text cell is stored as Nothing.
                _texts.Add(file.WholeNumber(row, "PublicErrorCd").Value, file.Text(row, "PublicErrorDc"))
            Next
        End Sub

        Public Function GetErrorMessage(ByVal errorNumber As Integer) As cErrorMessage Implements IErrorMessageService.GetErrorMessage
            Dim text As String = Nothing
            If Not _texts.TryGetValue(errorNumber, text) Then
                ' For example, a lookup of 42 with no row gives "Message 42 has no text on file."
                text = "Message " & errorNumber.ToString() & " has no text on file."
            End If
            Return New cErrorMessage(errorNumber, text)
        End Function

    End Class

End Namespace
