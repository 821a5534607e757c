Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The nutrition interview of a postpartum or breastfeeding participant.
    ''' </summary>
    Public Class cInterviewPPBF
        Inherits InterviewEvaluation

        ''' <summary>
        ''' The four breastfeeding-support texts are independent strings. None is trimmed, limited
        ''' in length or defaulted, so each can be Nothing on a loaded record.
        ''' </summary>
        Private _bFSupportTextbox1 As String
        Private _bFSupportTextbox2 As String
        Private _bFSupportTextbox3 As String
        Private _bFSupportTextbox4 As String
        ''' <summary>
        ''' Free text stored as given. The class has no constructor logic, so this stays Nothing
        ''' until assigned.
        ''' </summary>
        Private _healthMedicalTextbox2 As String
        Private _healthMedicalTextbox3 As String
        ''' <summary>
        ''' Free text stored as given, Nothing until assigned.
        ''' </summary>
        Private _nutritionPracticesTextbox3 As String
        Private _nutritionPracticesTextbox4 As String
        ''' <summary>
        ''' This has the same name and type as the field in cInterviewChild and cInterviewPregnant.
        ''' Each class declares its own copy.
        ''' </summary>
        Private _socialEnvironmentTextbox1 As String
        ''' <summary>
        ''' Created with the object, so the risk list is empty rather than Nothing on a freshly
        ''' loaded interview.
        ''' </summary>
        Private _cPPBFInterviewRiskList As New ClientList(Of cPPBFInterviewRisk)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A plain pass-through; assigning Nothing or an empty string is kept as is.
        ''' </summary>
        Public Property BFSupportTextbox1() As String
            Get
                Return _bFSupportTextbox1
            End Get
            Set(ByVal value As String)
                _bFSupportTextbox1 = value
            End Set
        End Property

        Public Property BFSupportTextbox2() As String
            Get
                Return _bFSupportTextbox2
            End Get
            Set(ByVal value As String)
                _bFSupportTextbox2 = value
            End Set
        End Property

        Public Property BFSupportTextbox3() As String
            Get
                Return _bFSupportTextbox3
            End Get
            Set(ByVal value As String)
                _bFSupportTextbox3 = value
            End Set
        End Property

        Public Property BFSupportTextbox4() As String
            Get
                Return _bFSupportTextbox4
            End Get
            Set(ByVal value As String)
                _bFSupportTextbox4 = value
            End Set
        End Property

        ''' <summary>
        ''' A plain pass-through with no validation.
        ''' </summary>
        Public Property HealthMedicalTextbox2() As String
            Get
                Return _healthMedicalTextbox2
            End Get
            Set(ByVal value As String)
                _healthMedicalTextbox2 = value
            End Set
        End Property

        Public Property HealthMedicalTextbox3() As String
            Get
                Return _healthMedicalTextbox3
            End Get
            Set(ByVal value As String)
                _healthMedicalTextbox3 = value
            End Set
        End Property

        ''' <summary>
        ''' A plain pass-through; the value is kept exactly as assigned.
        ''' </summary>
        Public Property NutritionPracticesTextbox3() As String
            Get
                Return _nutritionPracticesTextbox3
            End Get
            Set(ByVal value As String)
                _nutritionPracticesTextbox3 = value
            End Set
        End Property

        Public Property NutritionPracticesTextbox4() As String
            Get
                Return _nutritionPracticesTextbox4
            End Get
            Set(ByVal value As String)
                _nutritionPracticesTextbox4 = value
            End Set
        End Property

        Public Property SocialEnvironmentTextbox1() As String
            Get
                Return _socialEnvironmentTextbox1
            End Get
            Set(ByVal value As String)
                _socialEnvironmentTextbox1 = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the text properties, this one never yields Nothing.
        ''' </summary>
        Public Property cPPBFInterviewRiskList() As ClientList(Of cPPBFInterviewRisk)
            Get
                Return _cPPBFInterviewRiskList
            End Get
            Set(ByVal value As ClientList(Of cPPBFInterviewRisk))
                ' Nothing is replaced by a new empty list. Assigning any list swaps the object, so
                ' earlier references to the old list stop reflecting this interview.
                _cPPBFInterviewRiskList = If(value, New ClientList(Of cPPBFInterviewRisk))
            End Set
        End Property

    End Class

End Namespace
