Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The nutrition interview of an infant.
    ''' </summary>
    Public Class cInterviewInfant
        Inherits InterviewEvaluation

        Private _dtaPNr As Integer?
        Private _healthCareProvider As String
        Private _healthCareProviderIn As Boolean
        Private _shotRecordDiscussIn As Boolean
        Private _shotRecordViewIn As Boolean
        Private _bFActionCd As String
        Private _healthMedicalTextbox1 As String
        Private _nutritionPracticesTextbox1 As String
        Private _nutritionPracticesTextbox2 As String
        Private _oralHealthTextbox1 As String
        Private _lifeStyleTextbox1 As String
        Private _cInfantInterviewRiskList As New ClientList(Of cInfantInterviewRisk)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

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

        Public Property HealthMedicalTextbox1() As String
            Get
                Return _healthMedicalTextbox1
            End Get
            Set(ByVal value As String)
                _healthMedicalTextbox1 = value
            End Set
        End Property

        Public Property NutritionPracticesTextbox1() As String
            Get
                Return _nutritionPracticesTextbox1
            End Get
            Set(ByVal value As String)
                _nutritionPracticesTextbox1 = value
            End Set
        End Property

        Public Property NutritionPracticesTextbox2() As String
            Get
                Return _nutritionPracticesTextbox2
            End Get
            Set(ByVal value As String)
                _nutritionPracticesTextbox2 = value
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

        Public Property LifeStyleTextbox1() As String
            Get
                Return _lifeStyleTextbox1
            End Get
            Set(ByVal value As String)
                _lifeStyleTextbox1 = value
            End Set
        End Property

        Public Property cInfantInterviewRiskList() As ClientList(Of cInfantInterviewRisk)
            Get
                Return _cInfantInterviewRiskList
            End Get
            Set(ByVal value As ClientList(Of cInfantInterviewRisk))
                _cInfantInterviewRiskList = If(value, New ClientList(Of cInfantInterviewRisk))
            End Set
        End Property

    End Class

End Namespace
