Imports TALMEBEX.Infrastructure.Interface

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
        ''' <summary>
        ''' Nullable: Nothing for a loaded alias until RecordedDt is set, and stamped with the local
        ''' DateTimeOffset.Now for a new one.
        ''' </summary>
        Private _recordedDt As DateTimeOffset?
        ''' <summary>
        ''' No constructor sets the user name, so a new alias has Nothing here until a caller
        ''' assigns it.
        ''' </summary>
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
                ' Runs only when isNew is True. A record built with isNew False keeps both dates
                ' Nothing, though its member ID is still set above.
                _recordedDt = DateTimeOffset.Now
                ' Copies the same instant, so a new alias reports identical recorded and modified
                ' times.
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

        ''' <summary>
        ''' The limits (30 characters for names, 10 for the suffix) are declared only by attributes.
        ''' The setters accept any value, so an over-long or empty name is held until validation
        ''' reports it.
        ''' </summary>
        <RequiredValueValidator(9001, "First Name"), StringLengthValidator(30, 9002, "First Name")>
        Public Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(ByVal value As String)
                _firstName = value
            End Set
        End Property

        <StringLengthValidator(30, 9002, "Middle Name")>
        Public Property MiddleName() As String
            Get
                Return _middleName
            End Get
            Set(ByVal value As String)
                _middleName = value
            End Set
        End Property

        <RequiredValueValidator(9001, "Last Name"), StringLengthValidator(30, 9002, "Last Name")>
        Public Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(ByVal value As String)
                _lastName = value
            End Set
        End Property

        <StringLengthValidator(10, 9002, "Suffix")>
        Public Property LastNameSuffix() As String
            Get
                Return _lastNameSuffix
            End Get
            Set(ByVal value As String)
                _lastNameSuffix = value
            End Set
        End Property

        ''' <summary>
        ''' RecordedDt is reported to the user as Effective Date: required and not in the future.
        ''' </summary>
        <RequiredValueValidator(9001, "Effective Date"), DateNotInFutureValidator(9024, "Effective Date")>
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

        ''' <summary>
        ''' The time of the last change in local time; Date.MinValue when there is none.
        ''' </summary>
        Public ReadOnly Property LocalModifiedDt() As Date
            Get
                ' LocalDateTime moves the stored instant into the machine's time zone. For
                ' example, 02:00 at offset zero reads as 21:00 of the previous day on a machine at
                ' -05:00.
                If _modifiedDt.HasValue Then
                    Return _modifiedDt.Value.LocalDateTime
                End If
                ' Date.MinValue stands for "no change recorded", so callers test for it rather
                ' than for Nothing.
                Return Date.MinValue
            End Get
        End Property

    End Class

End Namespace
