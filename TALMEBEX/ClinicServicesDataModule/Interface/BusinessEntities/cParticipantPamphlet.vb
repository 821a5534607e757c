Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A pamphlet (NEP_ID) given in a completed nutrition education.
    ''' </summary>
    Public Class cParticipantPamphlet
        Inherits BusinessEntityBase

        Private _cNE_ID As Guid
        Private _nEP_ID As Guid

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new record of pamphlet pamphletID given in completed education completedNtrEdID.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal completedNtrEdID As Guid, ByVal pamphletID As Guid)
            MyBase.New(isNew)
            _cNE_ID = completedNtrEdID
            _nEP_ID = pamphletID
        End Sub

        Public Property CNE_ID() As Guid
            Get
                Return _cNE_ID
            End Get
            Set(ByVal value As Guid)
                _cNE_ID = value
            End Set
        End Property

        Public Property NEP_ID() As Guid
            Get
                Return _nEP_ID
            End Get
            Set(ByVal value As Guid)
                _nEP_ID = value
            End Set
        End Property

    End Class

End Namespace
