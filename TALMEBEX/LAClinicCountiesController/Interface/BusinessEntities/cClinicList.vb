Namespace LAClinicCountiesController.Interface.BusinessEntities

    ''' <summary>
    ''' A clinic: the local agency it belongs to and its altitude band.
    ''' </summary>
    Public Class cClinicList

        Private ReadOnly _laId As Guid
        Private ReadOnly _altitudeCd As String

        Friend Sub New(ByVal laId As Guid, ByVal altitudeCd As String)
            _laId = laId
            _altitudeCd = altitudeCd
        End Sub

        Public ReadOnly Property LA_ID() As Guid
            Get
                Return _laId
            End Get
        End Property

        ''' <summary>
        ''' The clinic's altitude in thousands of feet ("0" below 3,000 ft, "3" for 3,000 to
        ''' 3,999 ft...), which blood work taken there is recorded with; Nothing when not set.
        ''' </summary>
        Public ReadOnly Property AltitudeCd() As String
            Get
                Return _altitudeCd
            End Get
        End Property

    End Class

End Namespace
