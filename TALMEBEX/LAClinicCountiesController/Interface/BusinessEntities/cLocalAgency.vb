Namespace LAClinicCountiesController.Interface.BusinessEntities

    ''' <summary>
    ''' A local agency, which runs one or more clinics.
    ''' </summary>
    Public Class cLocalAgency

        Private ReadOnly _id As Guid

        Friend Sub New(ByVal id As Guid)
            _id = id
        End Sub

        Public ReadOnly Property ID() As Guid
            Get
                Return _id
            End Get
        End Property

    End Class

End Namespace
