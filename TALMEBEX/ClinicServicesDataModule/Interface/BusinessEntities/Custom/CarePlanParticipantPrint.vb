Namespace ClinicServicesDataModule.Interface.BusinessEntities.Custom

    ''' <summary>
    ''' What a care plan print needs: the participant, the headers of the printed page and the date
    ''' the pickers start at.
    ''' </summary>
    Public Class CarePlanParticipantPrint
        Inherits BusinessEntityBase

        Private _participantID As Guid
        Private _leftHeader As String
        Private _rightHeader As String
        Private _currentDate As Date

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property ParticipantID() As Guid
            Get
                Return _participantID
            End Get
            Set(ByVal value As Guid)
                _participantID = value
            End Set
        End Property

        Public Property LeftHeader() As String
            Get
                Return _leftHeader
            End Get
            Set(ByVal value As String)
                _leftHeader = value
            End Set
        End Property

        Public Property RightHeader() As String
            Get
                Return _rightHeader
            End Get
            Set(ByVal value As String)
                _rightHeader = value
            End Set
        End Property

        Public Property CurrentDate() As Date
            Get
                Return _currentDate
            End Get
            Set(ByVal value As Date)
                _currentDate = value
            End Set
        End Property

    End Class

End Namespace
