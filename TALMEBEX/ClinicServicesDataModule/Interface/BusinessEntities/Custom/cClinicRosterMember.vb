Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' A person ID on the clinic's roster of IDs not yet given to a family member. The Choose
    ''' Person ID pop-up lists them (column FFMemberID) and gives the chosen one to the current
    ''' family member.
    ''' </summary>
    Public Class cClinicRosterMember
        Inherits BusinessEntityBase

        Private _ffMemberID As Integer

        ''' <summary>
        ''' A roster row as loaded from the back end.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property FFMemberID() As Integer
            Get
                Return _ffMemberID
            End Get
            Set(ByVal value As Integer)
                _ffMemberID = value
            End Set
        End Property

    End Class

End Namespace
