Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' One race of a participant: 01 American Indian or Alaska Native, 02 Asian, 03 Black or
    ''' African American, 04 Native Hawaiian or Other Pacific Islander, 05 White.
    ''' </summary>
    Public Class cParticipantRace
        Inherits BusinessEntityBase

        Private _part_ID As Guid
        Private _raceCd As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new race record of participant participantID.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal participantID As Guid)
            MyBase.New(isNew)
            _part_ID = participantID
        End Sub

        Public Property Part_ID() As Guid
            Get
                Return _part_ID
            End Get
            Set(ByVal value As Guid)
                _part_ID = value
            End Set
        End Property

        Public Property RaceCd() As String
            Get
                Return _raceCd
            End Get
            Set(ByVal value As String)
                _raceCd = value
            End Set
        End Property

    End Class

End Namespace
