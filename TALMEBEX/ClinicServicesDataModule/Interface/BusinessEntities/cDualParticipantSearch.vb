Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A participant found by the state-wide dual participant search, as the search grid shows it.
    ''' Name and EndorserName are written in the order that DisplayName (the value of the system
    ''' parameter ClinicServices.DisplayFirstNameFirst) asks for.
    ''' Every property is of a System type (the screen copies the rows into a DataTable whose
    ''' columns it makes from the property types); BirthDt is a Date? for the same reason.
    ''' </summary>
    Public Class cDualParticipantSearch
        Inherits BusinessEntityBase

        Private _ffFamilyID As Integer
        Private _ffMemberID As Integer
        Private _firstName As String
        Private _middleName As String
        Private _lastName As String
        Private _category As String
        Private _endorserFirstName As String
        Private _endorserLastName As String
        Private _birthDt As Date?
        Private _wicStatus As String
        Private _displayName As String

        ''' <summary>
        ''' A search result as loaded from the back end.
        ''' </summary>
        Public Sub New()
        End Sub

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
        ''' The participant's name in the order DisplayName asks for.
        ''' </summary>
        Public ReadOnly Property Name() As String
            Get
                Return FormatName(_firstName, _middleName, _lastName)
            End Get
        End Property

        ''' <summary>
        ''' Description of the participant's category.
        ''' </summary>
        Public Property Category() As String
            Get
                Return _category
            End Get
            Set(ByVal value As String)
                _category = value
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

        ''' <summary>
        ''' The name of the participant's family endorser in the order DisplayName asks for.
        ''' </summary>
        Public ReadOnly Property EndorserName() As String
            Get
                Return FormatName(_endorserFirstName, Nothing, _endorserLastName)
            End Get
        End Property

        Public Property BirthDt() As Date?
            Get
                Return _birthDt
            End Get
            Set(ByVal value As Date?)
                _birthDt = value
            End Set
        End Property

        ''' <summary>
        ''' Description of the participant's WIC status.
        ''' </summary>
        Public Property WICStatus() As String
            Get
                Return _wicStatus
            End Get
            Set(ByVal value As String)
                _wicStatus = value
            End Set
        End Property

        ''' <summary>
        ''' The value of ClinicServices.DisplayFirstNameFirst: "YES" (any case) writes names as
        ''' "First Middle Last", anything else as "Last, First Middle".
        ''' </summary>
        Public Property DisplayName() As String
            Get
                Return _displayName
            End Get
            Set(ByVal value As String)
                _displayName = value
            End Set
        End Property

        Private Function FormatName(ByVal first As String, ByVal middle As String, ByVal last As String) As String
            Dim given As String = String.Join(" ", New String() {first, middle}.Where(Function(part) Not String.IsNullOrWhiteSpace(part)).Select(Function(part) part.Trim()))
            Dim family As String = If(last, String.Empty).Trim()
            If String.Equals(If(_displayName, String.Empty).Trim(), "YES", StringComparison.OrdinalIgnoreCase) Then
                Return (given & " " & family).Trim()
            End If
            If family.Length = 0 OrElse given.Length = 0 Then
                Return (family & given).Trim()
            End If
            Return family & ", " & given
        End Function

    End Class

End Namespace
