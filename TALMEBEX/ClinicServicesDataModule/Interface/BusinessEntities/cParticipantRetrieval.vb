Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A past enrollment of the participant in a family, as the history shows it.
    ''' </summary>
    Public Class cParticipantRetrieval
        Inherits BusinessEntityBase

        ''' <summary>
        ''' Each field is filled through its setter by a loader; no constructor takes values.
        ''' InsertDt is not nullable, so it reads DateTimeOffset.MinValue until set.
        ''' </summary>
        Private _insertDt As DateTimeOffset
        ''' <summary>
        ''' The clinic ID and the guardian's full name are plain strings that stay Nothing until a
        ''' loader fills them.
        ''' </summary>
        Private _lAIDClinicID As String
        ''' <summary>
        ''' FFFamilyID is an Integer, not a Guid like the other entities' IDs, so an unset value
        ''' reads 0 and cannot be told apart from a stored 0.
        ''' </summary>
        Private _fFFamilyID As Integer
        Private _pGFullName As String
        ''' <summary>
        ''' EndDt is nullable, so Nothing means no end date is held for this enrollment, while
        ''' InsertDt always has a value.
        ''' </summary>
        Private _endDt As DateTimeOffset?
        ''' <summary>
        ''' EBTCardNr is a String, so leading zeros and formatting are kept exactly as loaded;
        ''' nothing here validates it.
        ''' </summary>
        Private _eBTCardNr As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property InsertDt() As DateTimeOffset
            Get
                Return _insertDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _insertDt = value
            End Set
        End Property

        Public Property LAIDClinicID() As String
            Get
                Return _lAIDClinicID
            End Get
            Set(ByVal value As String)
                _lAIDClinicID = value
            End Set
        End Property

        Public Property FFFamilyID() As Integer
            Get
                Return _fFFamilyID
            End Get
            Set(ByVal value As Integer)
                _fFFamilyID = value
            End Set
        End Property

        Public Property PGFullName() As String
            Get
                Return _pGFullName
            End Get
            Set(ByVal value As String)
                _pGFullName = value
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

        Public Property EBTCardNr() As String
            Get
                Return _eBTCardNr
            End Get
            Set(ByVal value As String)
                _eBTCardNr = value
            End Set
        End Property

    End Class

End Namespace
