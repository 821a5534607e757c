Imports System.Reflection

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' Base of the clinic data module's records: the record's ID, whether it is new (not saved
    ''' yet), and the values its properties held when it was loaded.
    ''' </summary>
    Public MustInherit Class BusinessEntityBase

        Private _id As Guid
        Private _isNew As Boolean
        Private ReadOnly _originalValues As New Hashtable

        ''' <summary>
        ''' A record as loaded: the loader sets its ID and values.
        ''' </summary>
        Protected Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new record with a new ID, marked new.
        ''' </summary>
        Protected Sub New(ByVal isNew As Boolean)
            If isNew Then
                _id = Guid.NewGuid()
                _isNew = True
            End If
        End Sub

        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                _id = value
            End Set
        End Property

        Public Property IsNew() As Boolean
            Get
                Return _isNew
            End Get
            Set(ByVal value As Boolean)
                _isNew = value
            End Set
        End Property

        ''' <summary>
        ''' The value of each property (by name) as loaded; filled by AcceptOriginalValues.
        ''' </summary>
        Public ReadOnly Property OriginalValues() As Hashtable
            Get
                Return _originalValues
            End Get
        End Property

        ''' <summary>
        ''' Takes the current value of every public read-write property as its original value.
        ''' </summary>
        Public Sub AcceptOriginalValues()
            _originalValues.Clear()
            For Each prop As PropertyInfo In Me.GetType().GetProperties(BindingFlags.Instance Or BindingFlags.Public)
                If prop.CanRead AndAlso prop.CanWrite AndAlso prop.GetIndexParameters().Length = 0 Then
                    _originalValues(prop.Name) = prop.GetValue(Me, Nothing)
                End If
            Next
        End Sub

    End Class

End Namespace
