Namespace Services.ClinicServices.BusinessObjects

    ''' <summary>
    ''' One row of a clinic's family roster as the back end sends it: a family ID that the clinic
    ''' may still give to a new family. IsDeleted marks a row that the caller took off the roster,
    ''' so the back end drops it when the roster is saved.
    ''' </summary>
    Public Class ClinicRosterFamilyEntity

        Private _ffFamilyID As Integer
        Private _isDeleted As Boolean

        Public Property FFFamilyID() As Integer
            Get
                Return _ffFamilyID
            End Get
            Set(ByVal value As Integer)
                _ffFamilyID = value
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
