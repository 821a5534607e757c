Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The family's health and nutrition members.
    ''' </summary>
    Partial Public Class cBenefitFamily

        ''' <summary>
        ''' The newest family care plan: the one being entered (IsNew), else the latest RecordedDt
        ''' (the later in the list on a tie); Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property LatestFamilyCarePlan() As cFamilyCarePlan
            Get
                Return RecordOrder.Newest(cFamilyCarePlanList, Function(plan) plan.RecordedDt)
            End Get
        End Property

    End Class

End Namespace
