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
        Private _application As cApplication
        Private _cCertificationTerminationList As New ClientList(Of cCertificationTermination)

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

        ''' <summary>
        ''' The application the certification belongs to; Nothing until linked.
        ''' </summary>
        Public ReadOnly Property Application() As cApplication
            Get
                Return _application
            End Get
        End Property

        Friend Sub LinkTo(ByVal application As cApplication)
            _application = application
        End Sub

        ''' <summary>
        ''' A certification of a VOC application; False until linked to its application.
        ''' </summary>
        Public ReadOnly Property IsVOC() As Boolean
            Get
                Return _application IsNot Nothing AndAlso _application.IsVOC
            End Get
        End Property

        ''' <summary>
        ''' The date benefits start from: the benefit begin date when there is one, else the start
        ''' date.
        ''' </summary>
        Public ReadOnly Property StartDtToUse() As DateTimeOffset
            Get
                Return If(_benefitBeginDt, _startDt)
            End Get
        End Property

        ''' <summary>
        ''' True when day lies within the certification's start and end dates (both included).
        ''' </summary>
        Public Function Covers(ByVal day As Date) As Boolean
            Return _startDt.Date <= day.Date AndAlso day.Date <= _certificationEndDt.Date
        End Function

        ''' <summary>
        ''' The last day of day's month, without the time of day.
        ''' </summary>
        Public Function GetMonthLastDay(ByVal day As Date) As Date
            Return New Date(day.Year, day.Month, Date.DaysInMonth(day.Year, day.Month))
        End Function

        ''' <summary>
        ''' The newest termination (latest TerminationDt, the later in the list on a tie); Nothing
        ''' when there is none.
        ''' </summary>
        Public ReadOnly Property LatestTermination() As cCertificationTermination
            Get
                Dim result As cCertificationTermination = Nothing
                For Each termination As cCertificationTermination In _cCertificationTerminationList
                    If result Is Nothing OrElse termination.TerminationDt >= result.TerminationDt Then
                        result = termination
                    End If
                Next
                Return result
            End Get
        End Property

    End Class

End Namespace
