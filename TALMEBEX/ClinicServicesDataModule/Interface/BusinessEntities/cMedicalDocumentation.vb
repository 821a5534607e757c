Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A medical documentation (prescription) of a participant.
    ''' </summary>
    Public Class cMedicalDocumentation
        Inherits BusinessEntityBase

        ''' <summary>
        ''' ID of the participant the documentation belongs to. The only constructor is
        ''' parameterless, so this starts as Guid.Empty until loaded or assigned.
        ''' </summary>
        Private _part_ID As Guid
        ''' <summary>
        ''' Nullable, so Nothing means no date is held. Read HasValue before Value, which throws on
        ''' Nothing.
        ''' </summary>
        Private _spclForRenewDt As DateTimeOffset?
        ''' <summary>
        ''' A separate Date? kept alongside SpclForRenewDt. Neither setter updates the other, so the
        ''' two can disagree unless both are assigned together.
        ''' </summary>
        Private _spclForRenewDtDate As Date?
        ''' <summary>
        ''' The name texts are stored as given, with no trimming, length limit or default.
        ''' </summary>
        Private _approvedByNm As String
        Private _prescribingAuthNm As String
        ''' <summary>
        ''' The diagnosis and detail texts are independent free text, each Nothing until assigned.
        ''' </summary>
        Private _medicalDiagnosis As String
        Private _medicalDetail As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property Part_ID() As Guid
            Get
                Return _part_ID
            End Get
            Set(ByVal value As Guid)
                _part_ID = value
            End Set
        End Property

        Public Property SpclForRenewDt() As DateTimeOffset?
            Get
                Return _spclForRenewDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _spclForRenewDt = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning here leaves SpclForRenewDt unchanged; whatever fills these fields must set
        ''' both.
        ''' </summary>
        Public Property SpclForRenewDtDate() As Date?
            Get
                Return _spclForRenewDtDate
            End Get
            Set(ByVal value As Date?)
                _spclForRenewDtDate = value
            End Set
        End Property

        Public Property ApprovedByNm() As String
            Get
                Return _approvedByNm
            End Get
            Set(ByVal value As String)
                _approvedByNm = value
            End Set
        End Property

        Public Property PrescribingAuthNm() As String
            Get
                Return _prescribingAuthNm
            End Get
            Set(ByVal value As String)
                _prescribingAuthNm = value
            End Set
        End Property

        Public Property MedicalDiagnosis() As String
            Get
                Return _medicalDiagnosis
            End Get
            Set(ByVal value As String)
                _medicalDiagnosis = value
            End Set
        End Property

        ''' <summary>
        ''' A plain pass-through with no validation, so an empty string and Nothing are both kept as
        ''' given.
        ''' </summary>
        Public Property MedicalDetail() As String
            Get
                Return _medicalDetail
            End Get
            Set(ByVal value As String)
                _medicalDetail = value
            End Set
        End Property

    End Class

End Namespace
