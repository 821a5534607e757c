Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The link of a participant to the income family it belongs to.
    ''' </summary>
    Public Class cParticipantIncFamily
        Inherits BusinessEntityBase

        ''' <summary>
        ''' Part_ID and IncF_ID together make one participant-to-income-family link. Only the
        ''' parameterless constructor exists, so both start as Guid.Empty and must be assigned by
        ''' whoever builds or loads the record.
        ''' </summary>
        Private _part_ID As Guid
        Private _incF_ID As Guid
        Private _insertDt As DateTimeOffset

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property Part_ID() As Guid
            Get
                Return _part_ID
            End Get
            Set(ByVal value As Guid)
                _part_ID = value
            End Set
        End Property

        Public Property IncF_ID() As Guid
            Get
                Return _incF_ID
            End Get
            Set(ByVal value As Guid)
                _incF_ID = value
            End Set
        End Property

        ''' <summary>
        ''' InsertDt is not nullable, so an unassigned record reports DateTimeOffset.MinValue rather
        ''' than Nothing.
        ''' </summary>
        Public Property InsertDt() As DateTimeOffset
            Get
                Return _insertDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _insertDt = value
            End Set
        End Property

    End Class

End Namespace
