Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The participant's identity, age, category, status, application and role members, worked
    ''' out from its member (set by the constructor that takes it or by
    ''' cBenefitFamily.LinkChildren) and its own records.
    ''' </summary>
    Partial Public Class cParticipant

        Private _familyMember As cFamilyMember
        Private _displayCategory As String

        ''' <summary>
        ''' isNew True makes a new participant record of familyMember, with a new ID, marked new,
        ''' linked to the member.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal familyMember As cFamilyMember)
            MyBase.New(isNew)
            If familyMember IsNot Nothing Then
                FMem_ID = familyMember.ID
            End If
            _familyMember = familyMember
        End Sub

        ''' <summary>
        ''' The member this participant record belongs to; Nothing until linked.
        ''' </summary>
        Public ReadOnly Property FamilyMember() As cFamilyMember
            Get
                Return _familyMember
            End Get
        End Property

        ''' <summary>
        ''' Links the record to its member.
        ''' </summary>
        Friend Sub LinkTo(ByVal familyMember As cFamilyMember)
            _familyMember = familyMember
        End Sub

        ''' <summary>
        ''' The category shown in the copy lists, as the screens set it.
        ''' </summary>
        Public Property DisplayCategory() As String
            Get
                Return _displayCategory
            End Get
            Set(ByVal value As String)
                _displayCategory = value
            End Set
        End Property

    End Class

End Namespace
