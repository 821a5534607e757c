Namespace Services.ClinicServices.BusinessObjects

    ''' <summary>
    ''' One participant found by the state-wide dual participant search: where the participant is
    ''' enrolled (family ID and person ID), the names, birth date, category and WIC status, and the
    ''' names of the family's endorser.
    ''' </summary>
    Public Class DualParticipantSearchEntity

        Private _participantID As Guid
        Private _ffFamilyID As Integer
        Private _ffMemberID As Integer
        Private _firstName As String
        Private _middleName As String
        Private _lastName As String
        Private _birthDt As Date?
        Private _categoryDc As String
        Private _wicStatusDc As String
        Private _endorserFirstName As String
        Private _endorserLastName As String

        Public Property ParticipantID() As Guid
            Get
                Return _participantID
            End Get
            Set(ByVal value As Guid)
                _participantID = value
            End Set
        End Property

        Public Property FFFamilyID() As Integer
            Get
                Return _ffFamilyID
            End Get
            Set(ByVal value As Integer)
                _ffFamilyID = value
            End Set
        End Property

        Public Property FFMemberID() As Integer
            Get
                Return _ffMemberID
            End Get
            Set(ByVal value As Integer)
                _ffMemberID = value
            End Set
        End Property

        Public Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(ByVal value As String)
                _firstName = value
            End Set
        End Property

        Public Property MiddleName() As String
            Get
                Return _middleName
            End Get
            Set(ByVal value As String)
                _middleName = value
            End Set
        End Property

        Public Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(ByVal value As String)
                _lastName = value
            End Set
        End Property

        ''' <summary>
        ''' The date of birth (date only), as the search takes it.
        ''' </summary>
        Public Property BirthDt() As Date?
            Get
                Return _birthDt
            End Get
            Set(ByVal value As Date?)
                _birthDt = value
            End Set
        End Property

        ''' <summary>
        ''' Description of the participant's category (pregnant woman, infant, child...).
        ''' </summary>
        Public Property CategoryDc() As String
            Get
                Return _categoryDc
            End Get
            Set(ByVal value As String)
                _categoryDc = value
            End Set
        End Property

        ''' <summary>
        ''' Description of the participant's current WIC status.
        ''' </summary>
        Public Property WICStatusDc() As String
            Get
                Return _wicStatusDc
            End Get
            Set(ByVal value As String)
                _wicStatusDc = value
            End Set
        End Property

        Public Property EndorserFirstName() As String
            Get
                Return _endorserFirstName
            End Get
            Set(ByVal value As String)
                _endorserFirstName = value
            End Set
        End Property

        Public Property EndorserLastName() As String
            Get
                Return _endorserLastName
            End Get
            Set(ByVal value As String)
                _endorserLastName = value
            End Set
        End Property

    End Class

End Namespace
