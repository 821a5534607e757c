Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' What the nutrition interviews (infant, child, pregnant, postpartum and breastfeeding) have
    ''' in common.
    ''' </summary>
    Public Class InterviewEvaluation
        Inherits BusinessEntityBase

        ''' <summary>
        ''' Not nullable: a record whose date was never set holds the type's default, the earliest
        ''' possible value, so any comparison on this date puts it before every real date.
        ''' </summary>
        Private _recordedDt As DateTimeOffset
        ''' <summary>
        ''' Each text field is a plain string, Nothing until the loader or the form fills it; no
        ''' length or content rule is applied here.
        ''' </summary>
        Private _healthMedicalTextbox1 As String
        Private _nutritionPracticesTextbox1 As String
        Private _nutritionPracticesTextbox2 As String
        Private _lifeStyleTextbox1 As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' The public read-write properties of this class and of its subclasses are all picked up
        ''' by the base AcceptOriginalValues, so adding one here also adds it to OriginalValues
        ''' under its name.
        ''' </summary>
        Public Property RecordedDt() As DateTimeOffset
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _recordedDt = value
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

        Public Property LifeStyleTextbox1() As String
            Get
                Return _lifeStyleTextbox1
            End Get
            Set(ByVal value As String)
                _lifeStyleTextbox1 = value
            End Set
        End Property

    End Class

End Namespace
