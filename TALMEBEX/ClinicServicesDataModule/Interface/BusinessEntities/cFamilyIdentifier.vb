Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A family identifier of the clinic's roster.
    ''' </summary>
    Public Class cFamilyIdentifier
        Inherits BusinessEntityBase

        Private _fFID As Integer

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property FFID() As Integer
            Get
                Return _fFID
            End Get
            Set(ByVal value As Integer)
                _fFID = value
            End Set
        End Property

    End Class

End Namespace
