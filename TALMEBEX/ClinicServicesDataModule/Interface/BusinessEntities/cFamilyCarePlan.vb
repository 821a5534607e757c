Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A family care plan's goals.
    ''' </summary>
    Public Class cFamilyCarePlan
        Inherits cTask

        Private _benF_ID As Guid

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new care plan of family benefitFamilyID, recorded now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal benefitFamilyID As Guid)
            MyBase.New(isNew)
            _benF_ID = benefitFamilyID
        End Sub

        Public Property BenF_ID() As Guid
            Get
                Return _benF_ID
            End Get
            Set(ByVal value As Guid)
                _benF_ID = value
            End Set
        End Property

    End Class

End Namespace
