Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Namespace Health

    ''' <summary>
    ''' Builds the few linked family records the health tests need.
    ''' </summary>
    Friend NotInheritable Class HealthFamily

        Private Sub New()
        End Sub

        ''' <summary>
        ''' A participant of category typeCode (I, C, P, B or N, in force since yesterday), member
        ''' of family, born on bornOn; the family is linked again.
        ''' </summary>
        Public Shared Function AddParticipant(ByVal family As cBenefitFamily, ByVal bornOn As Date?, ByVal typeCode As String) As cParticipant
            Dim member As New cFamilyMember(True, family.ID)
            member.BirthDtDate = bornOn
            Dim participant As New cParticipant(True, member)
            participant.cParticipantTypeList.Add(New cParticipantType With {.Part_ID = participant.ID, .ParticipantTypeCD = typeCode, .EffectiveDt = DateTimeOffset.Now.AddDays(-1)})
            member.cParticipantList.Add(participant)
            family.cFamilyMemberList.Add(member)
            family.LinkChildren()
            Return participant
        End Function

        Public Shared Function DaysAgo(ByVal days As Integer) As Date
            Return Date.Today.AddDays(-days)
        End Function

    End Class

End Namespace
