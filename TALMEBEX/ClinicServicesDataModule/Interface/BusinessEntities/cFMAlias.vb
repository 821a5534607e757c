Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Another name a family member is known by.
    ''' </summary>
    Public Class cFMAlias
        Inherits BusinessEntityBase

        Private _fMem_ID As Guid
        Private _firstName As String
        Private _middleName As String
        Private _lastName As String
        Private _lastNameSuffix As String
        Private _recordedDt As DateTimeOffset?
        Private _modifiedUserName As String
        Private _modifiedDt As DateTimeOffset?

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new alias of member familyMemberID, recorded and modified now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal familyMemberID As Guid)
            MyBase.New(isNew)
            _fMem_ID = familyMemberID
            If isNew Then
                _recordedDt = DateTimeOffset.Now
                _modifiedDt = _recordedDt
            End If
        End Sub

        Public Property FMem_ID() As Guid
            Get
                Return _fMem_ID
            End Get
            Set(ByVal value As Guid)
                _fMem_ID = value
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

        Public Property LastNameSuffix() As String
            Get
                Return _lastNameSuffix
            End Get
            Set(ByVal value As String)
                _lastNameSuffix = value
            End Set
        End Property

        Public Property RecordedDt() As DateTimeOffset?
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _recordedDt = value
            End Set
        End Property

        Public Property ModifiedUserName() As String
            Get
                Return _modifiedUserName
            End Get
            Set(ByVal value As String)
                _modifiedUserName = value
            End Set
        End Property

        Public Property ModifiedDt() As DateTimeOffset?
            Get
                Return _modifiedDt
            End Get
            Set(ByVal value As DateTimeOffset?)
                _modifiedDt = value
            End Set
        End Property

    End Class

End Namespace
