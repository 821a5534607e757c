Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' A family ID on the clinic's roster of IDs not yet given to a family. The Choose Family ID
    ''' pop-up lists them (column FFFamilyID) and gives the chosen one to the current family.
    ''' </summary>
    Public Class cClinicRosterFamily
        Inherits BusinessEntityBase

        Private _ffFamilyID As Integer

        ''' <summary>
        ''' A roster row as loaded from the back end.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property FFFamilyID() As Integer
            Get
                Return _ffFamilyID
            End Get
            Set(ByVal value As Integer)
                _ffFamilyID = value
            End Set
        End Property

    End Class

End Namespace
