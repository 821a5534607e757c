Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' An infant born of a pregnancy, by family member.
    ''' </summary>
    Public Class cInfantBorn
        Inherits BusinessEntityBase

        Private _fmemId As Guid
        Private _infantFullName As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property FmemId() As Guid
            Get
                Return _fmemId
            End Get
            Set(ByVal value As Guid)
                _fmemId = value
            End Set
        End Property

        Public Property InfantFullName() As String
            Get
                Return _infantFullName
            End Get
            Set(ByVal value As String)
                _infantFullName = value
            End Set
        End Property

    End Class

End Namespace
