Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' One period in which a family member held a member type: ENDR endorser, ADEN additional
    ''' endorser, PROX proxy, INEN inactive endorser, INPX inactive proxy.
    ''' </summary>
    Public Class cProxyEndorserApproval
        Inherits BusinessEntityBase

        Private _fMem_ID As Guid
        Private _memberTypeCd As String
        Private _beginDt As DateTimeOffset
        Private _endDt As DateTimeOffset?

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new, open period of type memberTypeCode for member familyMemberID,
        ''' beginning now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal familyMemberID As Guid, ByVal memberTypeCode As String)
            MyBase.New(isNew)
            _fMem_ID = familyMemberID
            _memberTypeCd = memberTypeCode
            _beginDt = DateTimeOffset.Now
        End Sub

        Public Property FMem_ID() As Guid
            Get
                Return _fMem_ID
            End Get
            Set(ByVal value As Guid)
                _fMem_ID = value
            End Set
        End Property

        Public Property MemberTypeCd() As String
            Get
                Return _memberTypeCd
            End Get
            Set(ByVal value As String)
                _memberTypeCd = value
            End Set
        End Property

        Public Property BeginDt() As DateTimeOffset
            Get
                Return _beginDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _beginDt = value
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

        Public Const EndorserType As String = "ENDR"
        Public Const AdditionalEndorserType As String = "ADEN"
        Public Const ProxyType As String = "PROX"
        Public Const InactiveEndorserType As String = "INEN"
        Public Const InactiveProxyType As String = "INPX"

        ''' <summary>
        ''' The member type code, trimmed and in capitals; an empty string when there is none.
        ''' </summary>
        Public ReadOnly Property TypeCode() As String
            Get
                If _memberTypeCd Is Nothing Then
                    Return String.Empty
                End If
                Return _memberTypeCd.Trim().ToUpperInvariant()
            End Get
        End Property

        ''' <summary>
        ''' True while the period has not ended: no end date, or an end date still to come.
        ''' </summary>
        Public ReadOnly Property IsOpen() As Boolean
            Get
                Return Not _endDt.HasValue OrElse _endDt.Value > DateTimeOffset.Now
            End Get
        End Property

        ''' <summary>
        ''' The name of the member type; the code itself for a code outside the five types.
        ''' </summary>
        Public ReadOnly Property MemberType() As String
            Get
                Select Case TypeCode
                    Case EndorserType
                        Return "Endorser"
                    Case AdditionalEndorserType
                        Return "Additional Endorser"
                    Case ProxyType
                        Return "Proxy"
                    Case InactiveEndorserType
                        Return "Inactive Endorser"
                    Case InactiveProxyType
                        Return "Inactive Proxy"
                    Case Else
                        Return TypeCode
                End Select
            End Get
        End Property

        ''' <summary>
        ''' The name of the member type as the history grid shows it: at most 30 characters.
        ''' </summary>
        Public ReadOnly Property MemberTypeTruncated() As String
            Get
                Dim name As String = MemberType
                If name.Length > 30 Then
                    Return name.Substring(0, 30)
                End If
                Return name
            End Get
        End Property

    End Class

End Namespace
