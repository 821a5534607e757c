Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' An application of a participant: REG regular, PREC precertified, VOC verification of
    ''' certification (with the certification and benefit dates of the other agency).
    ''' </summary>
    Public Class cApplication
        Inherits BusinessEntityBase

        ''' <summary>
        ''' Set on its own: LinkTo does not copy the participant's ID here, so Part_ID and
        ''' Participant can disagree unless the caller keeps them in step.
        ''' </summary>
        Private _part_ID As Guid
        Private _applicationDt As DateTimeOffset
        ''' <summary>
        ''' HasType trims this value and ignores case when matching it, so " voc" counts as VOC; the
        ''' required validator sees the raw string.
        ''' </summary>
        Private _applicationTypeCd As String
        ''' <summary>
        ''' These four dates are nullable and are not checked against the type code here, so an
        ''' application of any type can carry them.
        ''' </summary>
        Private _vOCLastCertBegDt As DateTimeOffset?
        Private _vOCLastCertEndDt As DateTimeOffset?
        Private _vOCBenefitStartDt As DateTimeOffset?
        Private _vOCBenefitEndDt As DateTimeOffset?
        ''' <summary>
        ''' Reached only through the read-only Participant property, so AcceptOriginalValues skips
        ''' it, as it skips IsVOC and IsPreCertify.
        ''' </summary>
        Private _participant As cParticipant
        ''' <summary>
        ''' Both lists start empty, and their setters turn Nothing into a new empty list, so the
        ''' getters never return Nothing and callers can enumerate them without a check.
        ''' </summary>
        Private _cCertificationList As New ClientList(Of cCertification)
        Private _cParticipantStatusList As New ClientList(Of cParticipantStatus)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new regular application dated now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean)
            ' The base gives a new ID and sets IsNew only when isNew is True; False leaves this
            ' the same as a loaded record.
            MyBase.New(isNew)
            If isNew Then
                _applicationDt = DateTimeOffset.Now
                ' Same text as RegularType, so a new application has IsVOC and IsPreCertify both
                ' False.
                _applicationTypeCd = "REG"
            End If
        End Sub

        Public Property Part_ID() As Guid
            Get
                Return _part_ID
            End Get
            Set(ByVal value As Guid)
                _part_ID = value
            End Set
        End Property

        <RequiredValueValidator(9001, "Application Date"), DateNotInFutureValidator(9024, "Application Date")>
        Public Property ApplicationDt() As DateTimeOffset
            Get
                Return _applicationDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _applicationDt = value
            End Set
        End Property

        <RequiredValueValidator(9001, "Application Type")>
        Public Property ApplicationTypeCd() As String
            Get
                Return _applicationTypeCd
            End Get
            Set(ByVal value As String)
                _applicationTypeCd = value
            End Set
        End Property

        Public Property VOCLastCertBegDt() As DateTimeOffset?
            Get
                Return _vOCLastCertBegDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _vOCLastCertBegDt = value
            End Set
        End Property

        Public Property VOCLastCertEndDt() As DateTimeOffset?
            Get
                Return _vOCLastCertEndDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _vOCLastCertEndDt = value
            End Set
        End Property

        Public Property VOCBenefitStartDt() As DateTimeOffset?
            Get
                Return _vOCBenefitStartDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _vOCBenefitStartDt = value
            End Set
        End Property

        Public Property VOCBenefitEndDt() As DateTimeOffset?
            Get
                Return _vOCBenefitEndDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _vOCBenefitEndDt = value
            End Set
        End Property

        Public Property cCertificationList() As ClientList(Of cCertification)
            Get
                Return _cCertificationList
            End Get
            Set(ByVal value As ClientList(Of cCertification))
                ' A new list replaces the old one, so its certifications are not linked to this
                ' application until LinkTo runs again.
                _cCertificationList = If(value, New ClientList(Of cCertification))
            End Set
        End Property

        Public Property cParticipantStatusList() As ClientList(Of cParticipantStatus)
            Get
                Return _cParticipantStatusList
            End Get
            Set(ByVal value As ClientList(Of cParticipantStatus))
                _cParticipantStatusList = If(value, New ClientList(Of cParticipantStatus))
            End Set
        End Property

        Public Const RegularType As String = "REG"
        Public Const PreCertifyType As String = "PREC"
        Public Const VOCType As String = "VOC"

        ''' <summary>
        ''' The participant record the application belongs to; Nothing until linked.
        ''' </summary>
        Public ReadOnly Property Participant() As cParticipant
            Get
                Return _participant
            End Get
        End Property

        ''' <summary>
        ''' Links the application to its participant record and its certifications to the
        ''' application.
        ''' </summary>
        Friend Sub LinkTo(ByVal participant As cParticipant)
            ' Passing Nothing unlinks the participant, but the loop below still links every
            ' certification to this application.
            _participant = participant
            ' Only the certifications in the list at this moment are linked; ones added later or
            ' brought in by a new list need another LinkTo call.
            For Each certification As cCertification In _cCertificationList
                certification.LinkTo(Me)
            Next
        End Sub

        ''' <summary>
        ''' A verification of certification (type VOC) from another agency.
        ''' </summary>
        Public ReadOnly Property IsVOC() As Boolean
            Get
                ' Example: a type code of "voc " is trimmed to "voc", which equals "VOC" ignoring
                ' case, so this returns True.
                Return HasType(VOCType)
            End Get
        End Property

        ''' <summary>
        ''' A precertified application (type PREC).
        ''' </summary>
        Public ReadOnly Property IsPreCertify() As Boolean
            Get
                Return HasType(PreCertifyType)
            End Get
        End Property

        Private Function HasType(ByVal code As String) As Boolean
            ' A type code of Nothing gives False for every type rather than an error, because the
            ' check stops before Trim is called.
            Return _applicationTypeCd IsNot Nothing AndAlso String.Equals(_applicationTypeCd.Trim(), code, StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

End Namespace
