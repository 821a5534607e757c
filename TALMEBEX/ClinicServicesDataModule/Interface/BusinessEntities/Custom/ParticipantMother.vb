Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' A choice of the mother list: a participant who can be a mother, by ID and name.
    ''' </summary>
    Public Class ParticipantMother
        Inherits BusinessEntityBase

        Private _mothersName As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property MothersName() As String
            Get
                Return _mothersName
            End Get
            Set(ByVal value As String)
                _mothersName = value
            End Set
        End Property

    End Class

End Namespace
