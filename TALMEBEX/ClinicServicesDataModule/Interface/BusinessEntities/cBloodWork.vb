Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A blood test of a participant.
    ''' </summary>
    Public Class cBloodWork
        Inherits BusinessEntityBase

        ''' <summary>
        ''' Guid.Empty until set. Nothing here checks that it refers to a participant.
        ''' </summary>
        Private _part_ID As Guid
        ''' <summary>
        ''' Not nullable, so a record whose recorded time was never set holds
        ''' DateTimeOffset.MinValue rather than Nothing.
        ''' </summary>
        Private _recordedDt As DateTimeOffset
        ''' <summary>
        ''' Nullable, unlike RecordedDt. Nothing means no collection date was given.
        ''' </summary>
        Private _collectionDt As DateTimeOffset?
        ''' <summary>
        ''' A plain Boolean, so it is False until set.
        ''' </summary>
        Private _bloodWorkTakenIn As Boolean
        ''' <summary>
        ''' Hemoglobin, hematocrit and lead level are nullable decimals. A missing result is
        ''' Nothing, which stays distinct from a measured 0.
        ''' </summary>
        Private _hemoglobin As Decimal?
        Private _hematocrit As Decimal?
        Private _leadLevel As Decimal?
        ''' <summary>
        ''' This and the next three codes are plain strings with no check on their values. Each is
        ''' Nothing until set.
        ''' </summary>
        Private _leadLevelHighCd As String
        Private _leadTestinLastYearCd As String
        Private _altitudeCd As String
        Private _packsPerDayCd As String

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

        Public Property RecordedDt() As DateTimeOffset
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _recordedDt = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the nullable as it is. Callers must test HasValue first, because reading Value
        ''' on Nothing throws InvalidOperationException.
        ''' </summary>
        Public Property CollectionDt() As DateTimeOffset?
            Get
                Return _collectionDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _collectionDt = value
            End Set
        End Property

        Public Property BloodWorkTakenIn() As Boolean
            Get
                Return _bloodWorkTakenIn
            End Get
            Set(ByVal value As Boolean)
                _bloodWorkTakenIn = value
            End Set
        End Property

        ''' <summary>
        ''' Like CollectionDt, a missing result comes back as Nothing. Code that compares against a
        ''' threshold needs to handle that case first.
        ''' </summary>
        Public Property Hemoglobin() As Decimal?
            Get
                Return _hemoglobin
            End Get
            Set(ByVal value As Decimal?)
                _hemoglobin = value
            End Set
        End Property

        Public Property Hematocrit() As Decimal?
            Get
                Return _hematocrit
            End Get
            Set(ByVal value As Decimal?)
                _hematocrit = value
            End Set
        End Property

        Public Property LeadLevel() As Decimal?
            Get
                Return _leadLevel
            End Get
            Set(ByVal value As Decimal?)
                _leadLevel = value
            End Set
        End Property

        Public Property LeadLevelHighCd() As String
            Get
                Return _leadLevelHighCd
            End Get
            Set(ByVal value As String)
                _leadLevelHighCd = value
            End Set
        End Property

        Public Property LeadTestinLastYearCd() As String
            Get
                Return _leadTestinLastYearCd
            End Get
            Set(ByVal value As String)
                _leadTestinLastYearCd = value
            End Set
        End Property

        Public Property AltitudeCd() As String
            Get
                Return _altitudeCd
            End Get
            Set(ByVal value As String)
                _altitudeCd = value
            End Set
        End Property

        ''' <summary>
        ''' Stored and returned unchanged, with no trimming or case folding.
        ''' </summary>
        Public Property PacksPerDayCd() As String
            Get
                Return _packsPerDayCd
            End Get
            Set(ByVal value As String)
                _packsPerDayCd = value
            End Set
        End Property

    End Class

End Namespace
