Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A counseling point (NECP_ID) covered in a completed nutrition education.
    ''' </summary>
    Public Class cParticipantCounselingPoint
        Inherits BusinessEntityBase

        Private _cNE_ID As Guid
        Private _nECP_ID As Guid

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new record of counseling point counselingPointID covered in completed education completedNtrEdID.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal completedNtrEdID As Guid, ByVal counselingPointID As Guid)
            MyBase.New(isNew)
            _cNE_ID = completedNtrEdID
            _nECP_ID = counselingPointID
        End Sub

        Public Property CNE_ID() As Guid
            Get
                Return _cNE_ID
            End Get
            Set(ByVal value As Guid)
                _cNE_ID = value
            End Set
        End Property

        Public Property NECP_ID() As Guid
            Get
                Return _nECP_ID
            End Get
            Set(ByVal value As Guid)
                _nECP_ID = value
            End Set
        End Property

    End Class

End Namespace
