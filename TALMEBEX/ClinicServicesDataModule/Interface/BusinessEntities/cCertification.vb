Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A certification period of an application, with the categorical eligibility end date and its
    ''' terminations.
    ''' </summary>
    Public Class cCertification
        Inherits BusinessEntityBase

        Private _app_ID As Guid
        Private _startDt As DateTimeOffset
        Private _benefitBeginDt As DateTimeOffset?
        Private _certificationEndDt As DateTimeOffset
        Private _categoricalEligibilityEndDt As DateTimeOffset
        Private _cCertificationTerminationList As New ClientList(Of cCertificationTermination)
        Private _cCertificationTerminationDeletedList As New ClientList(Of cCertificationTermination)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property App_ID() As Guid
            Get
                Return _app_ID
            End Get
            Set(ByVal value As Guid)
                _app_ID = value
            End Set
        End Property

        Public Property StartDt() As DateTimeOffset
            Get
                Return _startDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _startDt = value
            End Set
        End Property

        Public Property BenefitBeginDt() As DateTimeOffset?
            Get
                Return _benefitBeginDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _benefitBeginDt = value
            End Set
        End Property

        Public Property CertificationEndDt() As DateTimeOffset
            Get
                Return _certificationEndDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _certificationEndDt = value
            End Set
        End Property

        Public Property CategoricalEligibilityEndDt() As DateTimeOffset
            Get
                Return _categoricalEligibilityEndDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _categoricalEligibilityEndDt = value
            End Set
        End Property

        Public Property cCertificationTerminationList() As ClientList(Of cCertificationTermination)
            Get
                Return _cCertificationTerminationList
            End Get
            Set(ByVal value As ClientList(Of cCertificationTermination))
                _cCertificationTerminationList = If(value, New ClientList(Of cCertificationTermination))
            End Set
        End Property

        Public Property cCertificationTerminationDeletedList() As ClientList(Of cCertificationTermination)
            Get
                Return _cCertificationTerminationDeletedList
            End Get
            Set(ByVal value As ClientList(Of cCertificationTermination))
                _cCertificationTerminationDeletedList = If(value, New ClientList(Of cCertificationTermination))
            End Set
        End Property

    End Class

End Namespace
