Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The goals of a care plan, as recorded on a date.
    ''' </summary>
    Public Class cTask
        Inherits BusinessEntityBase

        ''' <summary>
        ''' The parameterless constructor leaves this at the default DateTimeOffset value; only the
        ''' protected constructor, with isNew True, sets it to the current time.
        ''' </summary>
        Private _recordedDt As DateTimeOffset
        ''' <summary>
        ''' No constructor sets InsertDt or the two staff IDs below; they keep their defaults
        ''' (Guid.Empty for the IDs) until assigned.
        ''' </summary>
        Private _insertDt As DateTimeOffset
        Private _insertStfpID As Guid
        Private _modifyStfpID As Guid
        ''' <summary>
        ''' The three goals are free text with no validation attribute, so each may be Nothing or
        ''' empty.
        ''' </summary>
        Private _goal1 As String
        Private _goal2 As String
        Private _goal3 As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Protected, so only derived types can make a record this way; isNew is passed to the base
        ''' constructor, and False leaves RecordedDt at its default, as for a loaded record.
        ''' </summary>
        Protected Sub New(ByVal isNew As Boolean)
            MyBase.New(isNew)
            If isNew Then
                ' DateTimeOffset.Now carries the local offset, so RecordedDt holds the offset of
                ' the machine that made the record.
                _recordedDt = DateTimeOffset.Now
            End If
        End Sub

        Public Property RecordedDt() As DateTimeOffset
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _recordedDt = value
            End Set
        End Property

        Public Property InsertDt() As DateTimeOffset
            Get
                Return _insertDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _insertDt = value
            End Set
        End Property

        Public Property InsertStfpID() As Guid
            Get
                Return _insertStfpID
            End Get
            Set(ByVal value As Guid)
                _insertStfpID = value
            End Set
        End Property

        Public Property ModifyStfpID() As Guid
            Get
                Return _modifyStfpID
            End Get
            Set(ByVal value As Guid)
                _modifyStfpID = value
            End Set
        End Property

        Public Property Goal1() As String
            Get
                Return _goal1
            End Get
            Set(ByVal value As String)
                _goal1 = value
            End Set
        End Property

        Public Property Goal2() As String
            Get
                Return _goal2
            End Get
            Set(ByVal value As String)
                _goal2 = value
            End Set
        End Property

        Public Property Goal3() As String
            Get
                Return _goal3
            End Get
            Set(ByVal value As String)
                _goal3 = value
            End Set
        End Property

    End Class

End Namespace
