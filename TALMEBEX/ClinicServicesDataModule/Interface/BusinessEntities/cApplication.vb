Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' An application of a participant: REG regular, PREC precertified, VOC verification of
    ''' certification (with the certification and benefit dates of the other agency).
    ''' </summary>
    Public Class cApplication
        Inherits BusinessEntityBase

        Private _part_ID As Guid
        Private _applicationDt As DateTimeOffset
        Private _applicationTypeCd As String
        Private _vOCLastCertBegDt As DateTimeOffset?
        Private _vOCLastCertEndDt As DateTimeOffset?
        Private _vOCBenefitStartDt As DateTimeOffset?
        Private _vOCBenefitEndDt As DateTimeOffset?
        Private _cCertificationList As New ClientList(Of cCertification)
        Private _cCertificationDeletedList As New ClientList(Of cCertification)
        Private _cParticipantStatusList As New ClientList(Of cParticipantStatus)
        Private _cParticipantStatusDeletedList As New ClientList(Of cParticipantStatus)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new regular application dated now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean)
            MyBase.New(isNew)
            If isNew Then
                _applicationDt = DateTimeOffset.Now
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

        Public Property ApplicationDt() As DateTimeOffset
            Get
                Return _applicationDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _applicationDt = value
            End Set
        End Property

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
                _cCertificationList = If(value, New ClientList(Of cCertification))
            End Set
        End Property

        Public Property cCertificationDeletedList() As ClientList(Of cCertification)
            Get
                Return _cCertificationDeletedList
            End Get
            Set(ByVal value As ClientList(Of cCertification))
                _cCertificationDeletedList = If(value, New ClientList(Of cCertification))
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

        Public Property cParticipantStatusDeletedList() As ClientList(Of cParticipantStatus)
            Get
                Return _cParticipantStatusDeletedList
            End Get
            Set(ByVal value As ClientList(Of cParticipantStatus))
                _cParticipantStatusDeletedList = If(value, New ClientList(Of cParticipantStatus))
            End Set
        End Property

    End Class

End Namespace
