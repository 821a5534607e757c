Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Which of a participant's or family's records is the newest.
    ''' </summary>
    Friend NotInheritable Class RecordOrder

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The newest record: a record added since loading (IsNew, the one being entered) before
        ''' every saved one, then the latest dateOf, the later in the list on a tie; Nothing when
        ''' there is none.
        ''' </summary>
        Public Shared Function Newest(Of T As BusinessEntityBase)(ByVal records As IEnumerable(Of T), ByVal dateOf As Func(Of T, DateTimeOffset)) As T
            Dim result As T = Nothing
            For Each record As T In records
                If record Is Nothing Then
                    Continue For
                End If
                If result Is Nothing Then
                    result = record
                ElseIf record.IsNew <> result.IsNew Then
                    If record.IsNew Then
                        result = record
                    End If
                ElseIf dateOf(record) >= dateOf(result) Then
                    result = record
                End If
            Next
            Return result
        End Function

    End Class

End Namespace
