Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The copy kept of a participant EBT issuance removed from an income family (economic unit).
    ''' </summary>
    Public Class cEUIssuanceRemoved
        Inherits BusinessEntityBase

        ''' <summary>
        ''' The parameterless constructor sets no field. Guid fields start as Guid.Empty, nullable
        ''' fields as Nothing, and InsertDt as the default DateTimeOffset until the loader assigns
        ''' them.
        ''' </summary>
        Private _pEIID As Guid
        Private _incF_ID As Guid
        Private _sFI_ID As Guid
        ''' <summary>
        ''' Part_ID and PRx_ID are nullable, so a removed issuance can lack a participant or
        ''' prescription. IncF_ID and SFI_ID cannot be Nothing and read Guid.Empty when unset.
        ''' </summary>
        Private _part_ID As Guid?
        Private _pRx_ID As Guid?
        ''' <summary>
        ''' Each of the three dates (create, first use, last use) is held three ways: the
        ''' DateTimeOffset, an AsSaved DateTimeOffset and a Date.
        ''' </summary>
        Private _createDt As DateTimeOffset?
        ''' <summary>
        ''' This field is independent of _createDt. Setting one does not change the other.
        ''' </summary>
        Private _createDtAsSaved As DateTimeOffset?
        ''' <summary>
        ''' Not derived from _createDt either. A caller that changes the creation date must set
        ''' every form it reads back.
        ''' </summary>
        Private _createDtDate As Date?
        ''' <summary>
        ''' Null when the issuance was never used, if the loader leaves it unset. No property here
        ''' fills it.
        ''' </summary>
        Private _firstUseDt As DateTimeOffset?
        Private _firstUseDtAsSaved As DateTimeOffset?
        Private _firstUseDtDate As Date?
        ''' <summary>
        ''' Same three-field pattern as the first-use date, with no link between LastUseDt,
        ''' LastUseDtAsSaved and LastUseDtDate.
        ''' </summary>
        Private _lastUseDt As DateTimeOffset?
        Private _lastUseDtAsSaved As DateTimeOffset?
        Private _lastUseDtDate As Date?
        ''' <summary>
        ''' Non-nullable, like InsertDt, so a record whose insert details were not loaded reads
        ''' Guid.Empty and the default DateTimeOffset rather than Nothing.
        ''' </summary>
        Private _insertStfpID As Guid
        Private _insertDt As DateTimeOffset

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property PEIID() As Guid
            Get
                Return _pEIID
            End Get
            Set(ByVal value As Guid)
                _pEIID = value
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

        Public Property SFI_ID() As Guid
            Get
                Return _sFI_ID
            End Get
            Set(ByVal value As Guid)
                _sFI_ID = value
            End Set
        End Property

        Public Property Part_ID() As Guid?
            Get
                Return _part_ID
            End Get
            Set(ByVal value As Guid?)
                _part_ID = value
            End Set
        End Property

        Public Property PRx_ID() As Guid?
            Get
                Return _pRx_ID
            End Get
            Set(ByVal value As Guid?)
                _pRx_ID = value
            End Set
        End Property

        ''' <summary>
        ''' These setters store the value as given, with no conversion between offset and date forms
        ''' and no check that first use precedes last use.
        ''' </summary>
        Public Property CreateDt() As DateTimeOffset?
            Get
                Return _createDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _createDt = value
            End Set
        End Property

        Public Property CreateDtAsSaved() As DateTimeOffset?
            Get
                Return _createDtAsSaved
            End Get
            Set(ByVal value As DateTimeOffset?)
                _createDtAsSaved = value
            End Set
        End Property

        Public Property CreateDtDate() As Date?
            Get
                Return _createDtDate
            End Get
            Set(ByVal value As Date?)
                _createDtDate = value
            End Set
        End Property

        Public Property FirstUseDt() As DateTimeOffset?
            Get
                Return _firstUseDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _firstUseDt = value
            End Set
        End Property

        Public Property FirstUseDtAsSaved() As DateTimeOffset?
            Get
                Return _firstUseDtAsSaved
            End Get
            Set(ByVal value As DateTimeOffset?)
                _firstUseDtAsSaved = value
            End Set
        End Property

        Public Property FirstUseDtDate() As Date?
            Get
                Return _firstUseDtDate
            End Get
            Set(ByVal value As Date?)
                _firstUseDtDate = value
            End Set
        End Property

        Public Property LastUseDt() As DateTimeOffset?
            Get
                Return _lastUseDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _lastUseDt = value
            End Set
        End Property

        Public Property LastUseDtAsSaved() As DateTimeOffset?
            Get
                Return _lastUseDtAsSaved
            End Get
            Set(ByVal value As DateTimeOffset?)
                _lastUseDtAsSaved = value
            End Set
        End Property

        Public Property LastUseDtDate() As Date?
            Get
                Return _lastUseDtDate
            End Get
            Set(ByVal value As Date?)
                _lastUseDtDate = value
            End Set
        End Property

        Public Property InsertStfpID() As Guid
            Get
                Return _insertStfpID
            End Get
            Set(ByVal value As Guid)
                _insertStfpID = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the stored value unchanged. Nothing here converts it to local time.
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
