Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' An economic unit of the family: the endorser's household or a foster child's own unit, with
    ''' its income determinations, EBT cards and removed issuances.
    ''' </summary>
    Public Class cIncomeFamily
        Inherits BusinessEntityBase

        Private _benF_ID As Guid
        Private _description As String
        Private _economicUnitNr As Long
        Private _effectiveDt As DateTimeOffset
        Private _effectiveDtAsSaved As DateTimeOffset?
        Private _effectiveDtDate As Date?
        Private _endDt As DateTimeOffset?
        Private _endDtAsSaved As DateTimeOffset?
        Private _endDtDate As Date?
        Private _insertDt As DateTimeOffset
        Private _cIncomeDetermList As New ClientList(Of cIncomeDeterm)
        Private _cEBTCardList As New ClientList(Of cEBTCard)
        Private _cEUIssuanceRemovedList As New ClientList(Of cEUIssuanceRemoved)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new income family of family benefitFamilyID with a new ID, marked new.
        ''' </summary>
        Public Sub New(ByVal benefitFamilyID As Guid)
            MyBase.New(True)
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

        Public Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                _description = value
            End Set
        End Property

        Public Property EconomicUnitNr() As Long
            Get
                Return _economicUnitNr
            End Get
            Set(ByVal value As Long)
                _economicUnitNr = value
            End Set
        End Property

        Public Property EffectiveDt() As DateTimeOffset
            Get
                Return _effectiveDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _effectiveDt = value
            End Set
        End Property

        Public Property EffectiveDtAsSaved() As DateTimeOffset?
            Get
                Return _effectiveDtAsSaved
            End Get
            Set(ByVal value As DateTimeOffset?)
                _effectiveDtAsSaved = value
            End Set
        End Property

        Public Property EffectiveDtDate() As Date?
            Get
                Return _effectiveDtDate
            End Get
            Set(ByVal value As Date?)
                _effectiveDtDate = value
            End Set
        End Property

        Public Property EndDt() As DateTimeOffset?
            Get
                Return _endDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _endDt = value
            End Set
        End Property

        Public Property EndDtAsSaved() As DateTimeOffset?
            Get
                Return _endDtAsSaved
            End Get
            Set(ByVal value As DateTimeOffset?)
                _endDtAsSaved = value
            End Set
        End Property

        Public Property EndDtDate() As Date?
            Get
                Return _endDtDate
            End Get
            Set(ByVal value As Date?)
                _endDtDate = value
            End Set
        End Property

        Public Property InsertDt() As DateTimeOffset
            Get
                Return _insertDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _insertDt = value
            End Set
        End Property

        Public Property cIncomeDetermList() As ClientList(Of cIncomeDeterm)
            Get
                Return _cIncomeDetermList
            End Get
            Set(ByVal value As ClientList(Of cIncomeDeterm))
                _cIncomeDetermList = If(value, New ClientList(Of cIncomeDeterm))
            End Set
        End Property

        Public Property cEBTCardList() As ClientList(Of cEBTCard)
            Get
                Return _cEBTCardList
            End Get
            Set(ByVal value As ClientList(Of cEBTCard))
                _cEBTCardList = If(value, New ClientList(Of cEBTCard))
            End Set
        End Property

        Public Property cEUIssuanceRemovedList() As ClientList(Of cEUIssuanceRemoved)
            Get
                Return _cEUIssuanceRemovedList
            End Get
            Set(ByVal value As ClientList(Of cEUIssuanceRemoved))
                _cEUIssuanceRemovedList = If(value, New ClientList(Of cEUIssuanceRemoved))
            End Set
        End Property

        ''' <summary>
        ''' Upload status of a determination that is closed and no longer current.
        ''' </summary>
        Public Const ClosedUploadStatus As String = "RCLO"

        ''' <summary>
        ''' True while the income family has not ended: no end date, or an end date still to come.
        ''' </summary>
        Public ReadOnly Property IsOpen() As Boolean
            Get
                Return Not _endDt.HasValue OrElse _endDt.Value > DateTimeOffset.Now
            End Get
        End Property

        ''' <summary>
        ''' True when the description is the given name as descriptions hold it: trimmed, cut to
        ''' 40 characters, compared without regard to case. A blank name matches nothing.
        ''' </summary>
        Public Function IsNamed(ByVal name As String) As Boolean
            If String.IsNullOrWhiteSpace(name) OrElse _description Is Nothing Then
                Return False
            End If
            Dim key As String = name.Trim()
            If key.Length > 40 Then
                key = key.Substring(0, 40)
            End If
            Dim own As String = _description.Trim()
            If own.Length > 40 Then
                own = own.Substring(0, 40)
            End If
            Return String.Equals(own.Trim(), key.Trim(), StringComparison.CurrentCultureIgnoreCase)
        End Function

        ''' <summary>
        ''' The latest determination (by DeterminationDt, the later in the list on a tie) whose
        ''' upload status is not closed (RCLO); Nothing when there is none.
        ''' </summary>
        Public ReadOnly Property CurrentIncomeDeterm() As cIncomeDeterm
            Get
                Dim result As cIncomeDeterm = Nothing
                For Each determ As cIncomeDeterm In _cIncomeDetermList
                    If determ.IsClosed Then
                        Continue For
                    End If
                    If result Is Nothing OrElse determ.DeterminationDt >= result.DeterminationDt Then
                        result = determ
                    End If
                Next
                Return result
            End Get
        End Property

    End Class

End Namespace
