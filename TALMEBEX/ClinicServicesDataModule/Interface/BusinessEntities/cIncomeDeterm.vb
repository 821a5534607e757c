Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' An income determination of an income family.
    ''' </summary>
    Public Class cIncomeDeterm
        Inherits BusinessEntityBase

        ''' <summary>
        ''' ID of the owning income family, set from the constructor's incomeFamilyID. The
        ''' determination refers to its family only through this ID; it holds no reference to a
        ''' cIncomeFamily object.
        ''' </summary>
        Private _incF_ID As Guid
        ''' <summary>
        ''' The constructor takes the maximum before the minimum. Both limits are stored exactly as
        ''' given, and nothing here checks that the minimum does not exceed the maximum.
        ''' </summary>
        Private _householdSizeMax As Short
        Private _householdSizeMin As Short
        Private _determinedByStfpID As Guid
        ''' <summary>
        ''' The full constructor sets this to the current time. A loaded record keeps
        ''' DateTimeOffset's default until it is assigned. cIncomeFamily.CurrentIncomeDeterm uses
        ''' this value to choose the latest open determination.
        ''' </summary>
        Private _determinationDt As DateTimeOffset
        ''' <summary>
        ''' Starts as Nothing under both constructors. Only IsClosed reads it, and that check is
        ''' tolerant of case and surrounding spaces.
        ''' </summary>
        Private _uploadStatusCd As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new determination of income family incomeFamilyID, determined now, whose household
        ''' size must lie between householdSizeMin and householdSizeMax, by staff member
        ''' determinedByStfpID (Guid.Empty when none).
        ''' </summary>
        Public Sub New(ByVal incomeFamilyID As Guid, ByVal householdSizeMax As Short, ByVal householdSizeMin As Short, ByVal determinedByStfpID As Guid)
            ' This base call appears only in the new-record constructor; the parameterless
            ' constructor used for loaded records does not make it.
            MyBase.New(True)
            _incF_ID = incomeFamilyID
            _householdSizeMax = householdSizeMax
            _householdSizeMin = householdSizeMin
            _determinedByStfpID = determinedByStfpID
            ' DateTimeOffset comparisons use the UTC instant, so two determinations stamped under
            ' different local offsets still order correctly.
            _determinationDt = DateTimeOffset.Now
        End Sub

        Public Property IncF_ID() As Guid
            Get
                Return _incF_ID
            End Get
            Set(ByVal value As Guid)
                _incF_ID = value
            End Set
        End Property

        Public Property HouseholdSizeMax() As Short
            Get
                Return _householdSizeMax
            End Get
            Set(ByVal value As Short)
                _householdSizeMax = value
            End Set
        End Property

        Public Property HouseholdSizeMin() As Short
            Get
                Return _householdSizeMin
            End Get
            Set(ByVal value As Short)
                _householdSizeMin = value
            End Set
        End Property

        Public Property DeterminedByStfpID() As Guid
            Get
                Return _determinedByStfpID
            End Get
            Set(ByVal value As Guid)
                _determinedByStfpID = value
            End Set
        End Property

        ''' <summary>
        ''' Changing this value can change which determination cIncomeFamily.CurrentIncomeDeterm
        ''' returns. On equal values, the one later in the list wins.
        ''' </summary>
        Public Property DeterminationDt() As DateTimeOffset
            Get
                Return _determinationDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _determinationDt = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this to "RCLO" in any case, with or without padding, makes IsClosed true. The
        ''' determination then drops out of CurrentIncomeDeterm.
        ''' </summary>
        Public Property UploadStatusCd() As String
            Get
                Return _uploadStatusCd
            End Get
            Set(ByVal value As String)
                _uploadStatusCd = value
            End Set
        End Property

        ''' <summary>
        ''' True when the upload status is closed (cIncomeFamily.ClosedUploadStatus).
        ''' </summary>
        Public ReadOnly Property IsClosed() As Boolean
            Get
                ' The Nothing test must come before Trim, or Trim would throw on an unset code.
                ' Examples: " rclo " gives True, "RCL" gives False, and an empty string gives
                ' False.
                Return _uploadStatusCd IsNot Nothing AndAlso String.Equals(_uploadStatusCd.Trim(), cIncomeFamily.ClosedUploadStatus, StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

    End Class

End Namespace
