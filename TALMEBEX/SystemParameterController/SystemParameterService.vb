Imports TALMEBEX.CodeController
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace SystemParameterController

    ''' <summary>
    ''' Serves the parameters of systemparameters.tsv (columns Name, CharacterValue,
    ''' IntegerValue, PairMin, PairMax; a blank cell is no value).
    ''' </summary>
    Public Class SystemParameterService
        Implements ISystemParameterService

        Private Const DataFolder As String = "SystemParameterController"
        Private Const DataFile As String = "systemparameters.tsv"

        Private ReadOnly _parameters As New Dictionary(Of String, cSystemParameter)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            Dim file As New ReferenceDataFile(DataFolder, DataFile)
            For Each row As Dictionary(Of String, String) In file.Rows
                _parameters.Add(file.Text(row, "Name"), New cSystemParameter(file.Text(row, "CharacterValue"), _
                                                                            file.WholeNumber(row, "IntegerValue"), _
                                                                            file.WholeNumber(row, "PairMin"), _
                                                                            file.WholeNumber(row, "PairMax")))
            Next
        End Sub

        ''' <summary>
        ''' The name is not trimmed: a name with a stray space is a different name and finds
        ''' nothing.
        ''' </summary>
        Public Function GetSystemParameter(ByVal name As String) As cSystemParameter Implements ISystemParameterService.GetSystemParameter
            Dim parameter As cSystemParameter = Nothing
            If name Is Nothing OrElse Not _parameters.TryGetValue(name, parameter) Then
                Return Nothing
            End If
            Return parameter
        End Function

    End Class

End Namespace
