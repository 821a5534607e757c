Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A WIC status of a participant's application (P pending, A active, T terminated, D
    ''' disqualified) with the reason for the change. Status, Reason and InsertUserName hold the
    ''' descriptions and the staff name for display, as the record is loaded with the family.
    ''' </summary>
    Public Class cParticipantStatus
        Inherits BusinessEntityBase

        Private _app_ID As Guid
        Private _wICStatusCd As String
        Private _changeReasonCd As String
        Private _recordedDt As DateTimeOffset
        Private _status As String
        Private _reason As String
        Private _insertUserName As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' isNew True makes a new status of application applicationID, recorded now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean, ByVal applicationID As Guid)
            MyBase.New(isNew)
            _app_ID = applicationID
            _recordedDt = DateTimeOffset.Now
        End Sub

        Public Property App_ID() As Guid
            Get
                Return _app_ID
            End Get
            Set(ByVal value As Guid)
                _app_ID = value
            End Set
        End Property

        Public Property WICStatusCd() As String
            Get
                Return _wICStatusCd
            End Get
            Set(ByVal value As String)
                _wICStatusCd = value
            End Set
        End Property

        Public Property ChangeReasonCd() As String
            Get
                Return _changeReasonCd
            End Get
            Set(ByVal value As String)
                _changeReasonCd = value
            End Set
        End Property

        Public Property RecordedDt() As DateTimeOffset
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _recordedDt = value
            End Set
        End Property

        Public Property Status() As String
            Get
                Return _status
            End Get
            Set(ByVal value As String)
                _status = value
            End Set
        End Property

        Public Property Reason() As String
            Get
                Return _reason
            End Get
            Set(ByVal value As String)
                _reason = value
            End Set
        End Property

        Public Property InsertUserName() As String
            Get
                Return _insertUserName
            End Get
            Set(ByVal value As String)
                _insertUserName = value
            End Set
        End Property

        ''' <summary>
        ''' The WIC status code (A, P, T or D) trimmed and in capitals; an empty string when there
        ''' is none.
        ''' </summary>
        Public ReadOnly Property StatusCode() As String
            Get
                If _wICStatusCd Is Nothing Then
                    Return String.Empty
                End If
                Return _wICStatusCd.Trim().ToUpperInvariant()
            End Get
        End Property

    End Class

End Namespace
