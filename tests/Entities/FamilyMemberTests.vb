Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

Namespace Entities

    Public Class FamilyMemberTests

        <Fact>
        Public Sub AgeInYearsCountsTheBirthdayItself()
            Dim family As New cBenefitFamily(True)
            ' The birthday itself counts: born exactly five years ago gives 5, one day later gives
            ' 4.
            Dim turnsFiveToday As cFamilyMember = AddMember(family, "Ana", "Ruiz", Date.Today.AddYears(-5))
            Dim turnsFiveTomorrow As cFamilyMember = AddMember(family, "Ben", "Ruiz", Date.Today.AddYears(-5).AddDays(1))

            Assert.Equal(5, turnsFiveToday.AgeInYears)
            Assert.Equal(4, turnsFiveTomorrow.AgeInYears)
        End Sub

        <Fact>
        Public Sub AgeExcludingThisMonthDoesNotCountABirthdayEarlierThisMonth()
            Dim family As New cBenefitFamily(True)
            Dim firstOfMonth As New Date(Date.Today.Year, Date.Today.Month, 1)
            ' Born on the first of this month 30 years ago: AgeInYears gives 30, while
            ' AgeInYearsExcludingThisMonth gives 29 even on the first itself.
            Dim member As cFamilyMember = AddMember(family, "Ana", "Ruiz", firstOfMonth.AddYears(-30))

            Assert.Equal(30, member.AgeInYears)
            Assert.Equal(29, member.AgeInYearsExcludingThisMonth)
        End Sub

        <Fact>
        Public Sub TypeComesFromTheNewestOpenPeriod()
            Dim family As New cBenefitFamily(True)
            Dim member As cFamilyMember = AddMember(family, "Ana", "Ruiz", Nothing)
            ' PROX ended a year ago and ADEN opened then, so ADEN is the newest open period and
            ' sets the current type.
            Approval(member, "PROX", DateTimeOffset.Now.AddYears(-2), DateTimeOffset.Now.AddYears(-1))
            Approval(member, "ADEN", DateTimeOffset.Now.AddYears(-1), Nothing)

            Assert.Equal("ADEN", member.CurrentTypeCode)
            Assert.True(member.IsAdditionalEndorser)
            Assert.False(member.IsProxy)
        End Sub

        <Fact>
        Public Sub AnEndedNewestPeriodLeavesNoType()
            Dim family As New cBenefitFamily(True)
            Dim member As cFamilyMember = AddMember(family, "Ana", "Ruiz", Nothing)
            ' A single period ended yesterday: it is still the current approval record, but it
            ' gives no type code, so the member is no endorser.
            Approval(member, "ENDR", DateTimeOffset.Now.AddYears(-1), DateTimeOffset.Now.AddDays(-1))

            Assert.NotNull(member.CurrentProxyEndorserApproval)
            Assert.Equal(String.Empty, member.CurrentTypeCode)
            Assert.False(member.IsEndorser)
        End Sub

        <Fact>
        Public Sub OriginalTypeIgnoresPeriodsAddedSinceLoading()
            Dim family As New cBenefitFamily(True)
            Dim member As cFamilyMember = AddMember(family, "Ana", "Ruiz", Nothing)
            Approval(member, "PROX", DateTimeOffset.Now.AddYears(-1), Nothing)
            ' Made with True, as a period added after loading; it becomes current, but
            ' OriginalTypeCode keeps PROX.
            member.cProxyEndorserApprovalList.Add(New cProxyEndorserApproval(True, member.ID, "INPX"))

            Assert.Equal("INPX", member.CurrentTypeCode)
            Assert.Equal("PROX", member.OriginalTypeCode)
            ' Once a manual change is recorded, OrigOrLastManTypeCode gives it instead of the
            ' original type.
            member.LastManualTypeCodeChange = "INPX"
            Assert.Equal("INPX", member.OrigOrLastManTypeCode)
        End Sub

        <Fact>
        Public Sub FosterIncomeFamilyIsTheMembersOwnAndNotTheEndorsers()
            Dim family As New cBenefitFamily(True)
            Dim endorser As cFamilyMember = AddMember(family, "Ana", "Ruiz", Date.Today.AddYears(-30))
            endorser.ParentGuardianIn = True
            Dim child As cFamilyMember = AddMember(family, "Luz", "Ruiz", Date.Today.AddYears(-3))
            ' The endorser's own income family is open; Luz has an ended record and an open one
            ' whose description differs from hers only in case.
            IncomeFamily(family, "Ana Ruiz", 0, False)
            IncomeFamily(family, "Luz Ruiz", 0, True)
            Dim open As cIncomeFamily = IncomeFamily(family, "LUZ RUIZ", 0, False)
            ' The foster income families are read only after LinkChildren has run on the family.
            family.LinkChildren()

            ' Luz gets the open record, matched regardless of case and skipping the ended one,
            ' while the endorser gets Nothing although a record carries her name.
            Assert.Same(open, child.FosterIncomeFamily)
            Assert.Null(endorser.FosterIncomeFamily)
        End Sub

    End Class

End Namespace
