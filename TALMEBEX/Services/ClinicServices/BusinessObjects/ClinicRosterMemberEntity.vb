Namespace Services.ClinicServices.BusinessObjects

    ''' <summary>
    ''' One row of a clinic's member roster as the back end sends it: a person ID that the clinic
    ''' may still give to a new family member. IsDeleted marks a row that the caller took off the
    ''' roster, so the back end drops it when the roster is saved.
    ''' </summary>
    Public Class ClinicRosterMemberEntity

        Private _ffMemberID As Integer
        Private _isDeleted As Boolean

        Public Property FFMemberID() As Integer
            Get
                Return _ffMemberID
            End Get
            Set(ByVal value As Integer)
                _ffMemberID = value
            End Set
        End Property

        Public Property IsDeleted() As Boolean
            Get
                Return _isDeleted
            End Get
            Set(ByVal value As Boolean)
                _isDeleted = value
            End Set
        End Property

    End Class

End Namespace
