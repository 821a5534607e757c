Namespace Infrastructure.Control

    ''' <summary>
    ''' The kinds of record the health information exchange (HIE) supplies, as the HIE screen is
    ''' asked for them: anthropometric and blood work records for the participant screen (PART)
    ''' or the health screen (HPART), pregnancy, the infant (parent) and child interviews, and
    ''' prescriptions (RX) for the medical documentation.
    ''' </summary>
    Public Enum EnumHIETypes As Byte
        HealthInformationExchange_BWANTHRO_PART = 1
        HealthInformationExchange_BWANTHRO_HPART = 2
        HealthInformationExchange_PROGNANCY = 3
        HealthInformationExchange_INTPARENT = 4
        HealthInformationExchange_INTCHILD = 5
        HealthInformationExchange_RX = 6
    End Enum

    ''' <summary>
    ''' What the user did with an HIE record: took it (Add) or turned it down (Remove).
    ''' </summary>
    Public Enum EnumHIEValidationAction
        Add = 1
        Remove = 2
    End Enum

    ''' <summary>
    ''' An HIE record accepted or rejected: the ID of the control that shows it, and the action.
    ''' </summary>
    Public Class HIEEventArgs
        Inherits System.EventArgs

        Private ReadOnly _id As Guid
        Private ReadOnly _action As EnumHIEValidationAction

        Public Sub New(ByVal id As Guid, ByVal action As EnumHIEValidationAction)
            _id = id
            _action = action
        End Sub

        Public ReadOnly Property Id() As Guid
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Action() As EnumHIEValidationAction
            Get
                Return _action
            End Get
        End Property

    End Class

    ''' <summary>
    ''' An anthropometric record: collected date, weight (lb), height and head circumference
    ''' (in; Nothing when the screen does not show it), and whether these are birth measures.
    ''' </summary>
    Public Class HIEAnthroEventArgs
        Inherits HIEEventArgs

        Private ReadOnly _birthIn As Boolean
        Private ReadOnly _collectedDate As DateTimeOffset?
        Private ReadOnly _weight As Decimal?
        Private ReadOnly _height As Decimal?
        Private ReadOnly _headCircumference As Decimal?

        Public Sub New(ByVal id As Guid, ByVal action As EnumHIEValidationAction, ByVal birthIn As Boolean, ByVal collectedDate As DateTimeOffset?, ByVal weight As Decimal?, ByVal height As Decimal?, ByVal headCircumference As Decimal?)
            MyBase.New(id, action)
            _birthIn = birthIn
            _collectedDate = collectedDate
            _weight = weight
            _height = height
            _headCircumference = headCircumference
        End Sub

        Public ReadOnly Property BirthIn() As Boolean
            Get
                Return _birthIn
            End Get
        End Property

        Public ReadOnly Property CollectedDate() As DateTimeOffset?
            Get
                Return _collectedDate
            End Get
        End Property

        Public ReadOnly Property Weight() As Decimal?
            Get
                Return _weight
            End Get
        End Property

        Public ReadOnly Property Height() As Decimal?
            Get
                Return _height
            End Get
        End Property

        Public ReadOnly Property HeadCircumference() As Decimal?
            Get
                Return _headCircumference
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A blood work record: collected date, hemoglobin (g/dL), hematocrit (%) and blood lead
    ''' level (mcg/dL).
    ''' </summary>
    Public Class HIEBloodEventArgs
        Inherits HIEEventArgs

        Private ReadOnly _collectedDate As DateTimeOffset?
        Private ReadOnly _hemoglobin As Decimal?
        Private ReadOnly _hematocrit As Decimal?
        Private ReadOnly _leadLevel As Decimal?

        Public Sub New(ByVal id As Guid, ByVal action As EnumHIEValidationAction, ByVal collectedDate As DateTimeOffset?, ByVal hemoglobin As Decimal?, ByVal hematocrit As Decimal?, ByVal leadLevel As Decimal?)
            MyBase.New(id, action)
            _collectedDate = collectedDate
            _hemoglobin = hemoglobin
            _hematocrit = hematocrit
            _leadLevel = leadLevel
        End Sub

        Public ReadOnly Property CollectedDate() As DateTimeOffset?
            Get
                Return _collectedDate
            End Get
        End Property

        Public ReadOnly Property Hemoglobin() As Decimal?
            Get
                Return _hemoglobin
            End Get
        End Property

        Public ReadOnly Property Hematocrit() As Decimal?
            Get
                Return _hematocrit
            End Get
        End Property

        Public ReadOnly Property LeadLevel() As Decimal?
            Get
                Return _leadLevel
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A pregnancy record: the expected delivery date, and the date the provider recorded it.
    ''' </summary>
    Public Class HIEPregEventArgs
        Inherits HIEEventArgs

        Private ReadOnly _expectedDeliveryDate As DateTimeOffset?
        Private ReadOnly _collectedDate As DateTimeOffset?

        Public Sub New(ByVal id As Guid, ByVal action As EnumHIEValidationAction, ByVal expectedDeliveryDate As DateTimeOffset?, ByVal collectedDate As DateTimeOffset?)
            MyBase.New(id, action)
            _expectedDeliveryDate = expectedDeliveryDate
            _collectedDate = collectedDate
        End Sub

        Public ReadOnly Property ExpectedDeliveryDate() As DateTimeOffset?
            Get
                Return _expectedDeliveryDate
            End Get
        End Property

        Public ReadOnly Property CollectedDate() As DateTimeOffset?
            Get
                Return _collectedDate
            End Get
        End Property

    End Class

    ''' <summary>
    ''' An immunization record for the infant or child interview: the number of DTaP doses given.
    ''' </summary>
    Public Class HIEInterviewEventArgs
        Inherits HIEEventArgs

        Private ReadOnly _dTaP As Integer?

        Public Sub New(ByVal id As Guid, ByVal action As EnumHIEValidationAction, ByVal dTaP As Integer?)
            MyBase.New(id, action)
            _dTaP = dTaP
        End Sub

        Public ReadOnly Property DTaP() As Integer?
            Get
                Return _dTaP
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A prescription for the medical documentation: when it expires, who approved it, the
    ''' prescribing authority, the diagnosis and further details.
    ''' </summary>
    Public Class HIEMedDocEventArgs
        Inherits HIEEventArgs

        Private ReadOnly _rxExpirationDate As DateTimeOffset?
        Private ReadOnly _approvedBy As String
        Private ReadOnly _authority As String
        Private ReadOnly _medicalDiagnosis As String
        Private ReadOnly _additionalDetails As String

        Public Sub New(ByVal id As Guid, ByVal action As EnumHIEValidationAction, ByVal rxExpirationDate As DateTimeOffset?, ByVal approvedBy As String, ByVal authority As String, ByVal medicalDiagnosis As String, ByVal additionalDetails As String)
            MyBase.New(id, action)
            _rxExpirationDate = rxExpirationDate
            _approvedBy = approvedBy
            _authority = authority
            _medicalDiagnosis = medicalDiagnosis
            _additionalDetails = additionalDetails
        End Sub

        Public ReadOnly Property RxExpirationDate() As DateTimeOffset?
            Get
                Return _rxExpirationDate
            End Get
        End Property

        Public ReadOnly Property ApprovedBy() As String
            Get
                Return _approvedBy
            End Get
        End Property

        Public ReadOnly Property Authority() As String
            Get
                Return _authority
            End Get
        End Property

        Public ReadOnly Property MedicalDiagnosis() As String
            Get
                Return _medicalDiagnosis
            End Get
        End Property

        Public ReadOnly Property AdditionalDetails() As String
            Get
                Return _additionalDetails
            End Get
        End Property

    End Class

End Namespace
