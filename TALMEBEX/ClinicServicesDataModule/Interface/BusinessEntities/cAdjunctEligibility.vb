Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Adjunct (program-based) income eligibility of a participant under an income determination.
    ''' </summary>
    Public Class cAdjunctEligibility
        Inherits BusinessEntityBase

        Private _incD_ID As Guid

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property IncD_ID() As Guid
            Get
                Return _incD_ID
            End Get
            Set(ByVal value As Guid)
                _incD_ID = value
            End Set
        End Property

    End Class

End Namespace
