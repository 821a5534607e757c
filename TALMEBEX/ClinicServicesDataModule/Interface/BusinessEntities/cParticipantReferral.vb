Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A referral of a participant to an organization of a type.
    ''' </summary>
    Public Class cParticipantReferral
        Inherits BusinessEntityBase

        ''' <summary>
        ''' RecordedDt is not nullable and no constructor sets it, so until assigned it holds
        ''' DateTimeOffset.MinValue; cParticipantStatus, by contrast, stamps its own date on
        ''' creation.
        ''' </summary>
        Private _recordedDt As DateTimeOffset
        ''' <summary>
        ''' TypeCd is stored as given, so callers comparing codes must handle case, spacing and
        ''' Nothing themselves.
        ''' </summary>
        Private _typeCd As String
        ''' <summary>
        ''' Org_ID is a nullable Guid, so a referral can hold a type with no organization; check
        ''' HasValue before reading Value.
        ''' </summary>
        Private _org_ID As Guid?

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property RecordedDt() As DateTimeOffset
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _recordedDt = value
            End Set
        End Property

        Public Property TypeCd() As String
            Get
                Return _typeCd
            End Get
            Set(ByVal value As String)
                _typeCd = value
            End Set
        End Property

        Public Property Org_ID() As Guid?
            Get
                Return _org_ID
            End Get
            Set(ByVal value As Guid?)
                _org_ID = value
            End Set
        End Property

    End Class

End Namespace
