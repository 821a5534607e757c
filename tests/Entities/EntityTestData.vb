Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Namespace Entities

    ''' <summary>
    ''' Builds small families for the entity tests.
    ''' </summary>
    Friend Module EntityTestData

        ''' <summary>
        ''' born may be Nothing for tests that ignore age.
        ''' </summary>
        Public Function AddMember(ByVal family As cBenefitFamily, ByVal firstName As String, ByVal lastName As String, ByVal born As Date?) As cFamilyMember
            Dim result As New cFamilyMember(True, family.ID)
            result.FirstName = firstName
            result.LastName = lastName
            result.BirthDtDate = born
            family.cFamilyMemberList.Add(result)
            Return result
        End Function

        ''' <summary>
        ''' Made with False, as a period already loaded, so OriginalTypeCode counts it; an ending of
        ''' Nothing leaves the period open.
        ''' </summary>
        Public Function Approval(ByVal member As cFamilyMember, ByVal typeCode As String, ByVal begin As DateTimeOffset, ByVal ending As DateTimeOffset?) As cProxyEndorserApproval
            Dim result As New cProxyEndorserApproval(False, member.ID, typeCode)
            result.BeginDt = begin
            result.EndDt = ending
            member.cProxyEndorserApprovalList.Add(result)
            Return result
        End Function

        Public Function ParticipantType(ByVal participant As cParticipant, ByVal code As String, ByVal effective As DateTimeOffset) As cParticipantType
            Dim result As New cParticipantType(participant.ID)
            result.ParticipantTypeCD = code
            result.EffectiveDt = effective
            participant.cParticipantTypeList.Add(result)
            Return result
        End Function

        ''' <summary>
        ''' Each income family starts a year ago; ended sets EndDt to yesterday, so the record is
        ''' closed as of today.
        ''' </summary>
        Public Function IncomeFamily(ByVal family As cBenefitFamily, ByVal description As String, ByVal unit As Long, ByVal ended As Boolean) As cIncomeFamily
            Dim result As New cIncomeFamily(family.ID)
            result.Description = description
            result.EconomicUnitNr = unit
            result.EffectiveDt = DateTimeOffset.Now.AddYears(-1)
            If ended Then
                result.EndDt = DateTimeOffset.Now.AddDays(-1)
            End If
            family.cIncomeFamilyList.Add(result)
            Return result
        End Function

    End Module

End Namespace
