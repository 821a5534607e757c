Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' What the infant and child interviews have in common beyond the other interviews:
    ''' immunizations, the health care provider, the breastfeeding action and oral health.
    ''' </summary>
    Public MustInherit Class InfantChildInterview
        Inherits InterviewEvaluation

        ''' <summary>
        ''' Nullable, so an interview with no number entered holds Nothing, which stays distinct
        ''' from an entered 0, and AcceptOriginalValues records Nothing for it.
        ''' </summary>
        Private _dtaPNr As Integer?
        ''' <summary>
        ''' The provider name and the HealthCareProviderIn flag are set separately, and nothing in
        ''' this class keeps them consistent, so the flag can be False beside a non-empty name.
        ''' </summary>
        Private _healthCareProvider As String
        Private _healthCareProviderIn As Boolean
        ''' <summary>
        ''' The two shot record flags are independent, and both start False on a new or loaded
        ''' record until the loader or the form sets them.
        ''' </summary>
        Private _shotRecordDiscussIn As Boolean
        Private _shotRecordViewIn As Boolean
        ''' <summary>
        ''' Held exactly as given, with no trimming or check against a list of codes; Nothing until
        ''' set.
        ''' </summary>
        Private _bFActionCd As String
        Private _oralHealthTextbox1 As String

        ''' <summary>
        ''' Every property here is public, readable, writable and unindexed, so the base
        ''' AcceptOriginalValues records each one by name alongside the interview properties
        ''' inherited from InterviewEvaluation.
        ''' </summary>
        Public Property DtaPNr() As Integer?
            Get
                Return _dtaPNr
            End Get
            Set(ByVal value As Integer?)
                _dtaPNr = value
            End Set
        End Property

        Public Property HealthCareProvider() As String
            Get
                Return _healthCareProvider
            End Get
            Set(ByVal value As String)
                _healthCareProvider = value
            End Set
        End Property

        Public Property HealthCareProviderIn() As Boolean
            Get
                Return _healthCareProviderIn
            End Get
            Set(ByVal value As Boolean)
                _healthCareProviderIn = value
            End Set
        End Property

        Public Property ShotRecordDiscussIn() As Boolean
            Get
                Return _shotRecordDiscussIn
            End Get
            Set(ByVal value As Boolean)
                _shotRecordDiscussIn = value
            End Set
        End Property

        Public Property ShotRecordViewIn() As Boolean
            Get
                Return _shotRecordViewIn
            End Get
            Set(ByVal value As Boolean)
                _shotRecordViewIn = value
            End Set
        End Property

        Public Property BFActionCd() As String
            Get
                Return _bFActionCd
            End Get
            Set(ByVal value As String)
                _bFActionCd = value
            End Set
        End Property

        Public Property OralHealthTextbox1() As String
            Get
                Return _oralHealthTextbox1
            End Get
            Set(ByVal value As String)
                _oralHealthTextbox1 = value
            End Set
        End Property

    End Class

End Namespace
