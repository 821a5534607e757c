Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The family's links to its records and what is worked out from its members: participants,
    ''' endorser and income families.
    ''' </summary>
    Partial Public Class cBenefitFamily

        ''' <summary>
        ''' Links every member (in the member and deleted member lists) to the family, every
        ''' participant record to its member, and every certification to its application. Call it
        ''' after loading the family and after adding members, participants or applications;
        ''' linking again does no harm.
        ''' </summary>
        Public Sub LinkChildren()
            For Each member As cFamilyMember In cFamilyMemberList.Concat(cFamilyMemberDeletedList)
                member.LinkTo(Me)
            Next
        End Sub

        ''' <summary>
        ''' Every participant record of every member of the family.
        ''' </summary>
        Public ReadOnly Property AllParticipants() As ClientList(Of cParticipant)
            Get
                Dim result As New ClientList(Of cParticipant)
                For Each member As cFamilyMember In cFamilyMemberList
                    member.LinkTo(Me)
                    result.AddRange(member.cParticipantList)
                Next
                Return result
            End Get
        End Property

        ''' <summary>
        ''' The current participant record (cFamilyMember.Participant) of each member who has one.
        ''' </summary>
        Public ReadOnly Property CurrentParticipants() As ClientList(Of cParticipant)
            Get
                Dim result As New ClientList(Of cParticipant)
                For Each member As cFamilyMember In cFamilyMemberList
                    member.LinkTo(Me)
                    If member.Participant IsNot Nothing Then
                        result.Add(member.Participant)
                    End If
                Next
                Return result
            End Get
        End Property

        ''' <summary>
        ''' The family's endorser: the first member whose current type is ENDR, or else the first
        ''' member marked parent/guardian; Nothing when there is neither.
        ''' </summary>
        Public ReadOnly Property Endorser() As cFamilyMember
            Get
                Dim byType As cFamilyMember = cFamilyMemberList.FirstOrDefault(Function(member) member.IsEndorser)
                If byType IsNot Nothing Then
                    Return byType
                End If
                Return cFamilyMemberList.FirstOrDefault(Function(member) member.ParentGuardianIn)
            End Get
        End Property

        ''' <summary>
        ''' The endorser's open income family: the open income family named after the endorser
        ''' (name cut to 40 characters), or else the open one keyed by the endorser's FFMemberID;
        ''' Nothing when there is no endorser or no such income family.
        ''' </summary>
        Public ReadOnly Property CurrentEndorserIncomeFamily() As cIncomeFamily
            Get
                Dim member As cFamilyMember = Endorser
                If member Is Nothing Then
                    Return Nothing
                End If
                Dim open As List(Of cIncomeFamily) = cIncomeFamilyList.Where(Function(incomeFamily) incomeFamily.IsOpen).ToList()
                Dim byName As cIncomeFamily = open.FirstOrDefault(Function(incomeFamily) incomeFamily.IsNamed(member.FullNameFirstNameFirst))
                If byName IsNot Nothing Then
                    Return byName
                End If
                If member.FFMemberID = 0 Then
                    Return Nothing
                End If
                Return open.FirstOrDefault(Function(incomeFamily) incomeFamily.EconomicUnitNr = member.FFMemberID)
            End Get
        End Property

        ''' <summary>
        ''' The income family named name (cut to 40 characters, without regard to case): an open
        ''' one before an ended one; Nothing when there is none.
        ''' </summary>
        Public Function GetIncomeFamily(ByVal name As String) As cIncomeFamily
            Dim named As List(Of cIncomeFamily) = cIncomeFamilyList.Where(Function(incomeFamily) incomeFamily.IsNamed(name)).ToList()
            Dim open As cIncomeFamily = named.FirstOrDefault(Function(incomeFamily) incomeFamily.IsOpen)
            If open IsNot Nothing Then
                Return open
            End If
            Return named.FirstOrDefault()
        End Function

        ''' <summary>
        ''' True when any income family of the family holds an EBT card, that is when the family's
        ''' benefits are delivered by EBT.
        ''' </summary>
        Public ReadOnly Property HasEBTCards() As Boolean
            Get
                Return cIncomeFamilyList.Any(Function(incomeFamily) incomeFamily.cEBTCardList.Count > 0)
            End Get
        End Property

    End Class

End Namespace
