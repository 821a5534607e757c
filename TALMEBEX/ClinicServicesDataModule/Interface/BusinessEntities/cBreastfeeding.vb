Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A breastfeeding history record of an infant or child: the breastfeeding status
    ''' (BreastfeedingStatusCd, code type 34) that started on StartDate, at Age weeks.
    ''' </summary>
    Public Class cBreastfeeding
        Inherits BusinessEntityBase

        Private _recordedDt As DateTimeOffset
        Private _recordedDtDate As Date
        Private _startDate As Date?
        Private _age As Integer?
        Private _breastfeedingStatusCd As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property RecordedDt() As DateTimeOffset
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _recordedDt = value
            End Set
        End Property

        Public Property RecordedDtDate() As Date
            Get
                Return _recordedDtDate
            End Get
            Set(ByVal value As Date)
                _recordedDtDate = value
            End Set
        End Property

        Public Property StartDate() As Date?
            Get
                Return _startDate
            End Get
            Set(ByVal value As Date?)
                _startDate = value
            End Set
        End Property

        Public Property Age() As Integer?
            Get
                Return _age
            End Get
            Set(ByVal value As Integer?)
                _age = value
            End Set
        End Property

        ''' <summary>
        ''' The breastfeeding status from StartDate on (code type 34: FULL, MOST, SOME, STOP,
        ''' NEVR).
        ''' </summary>
        Public Property BreastfeedingStatusCd() As String
            Get
                Return _breastfeedingStatusCd
            End Get
            Set(ByVal value As String)
                _breastfeedingStatusCd = value
            End Set
        End Property

        ''' <summary>
        ''' Breastfeeding status codes (code type 34) of an infant or child who is breastfed:
        ''' fully, mostly or some.
        ''' </summary>
        Public Const FullyBreastfed As String = "FULL"
        Public Const MostlyBreastfed As String = "MOST"
        Public Const SomeBreastfed As String = "SOME"

        ''' <summary>
        ''' True for a status code (code type 34, trimmed, any case) of an infant or child who is
        ''' breastfed: FULL, MOST or SOME. False for STOP, NEVR, an empty or unknown code.
        ''' </summary>
        Public Shared Function IsBreastfedStatus(ByVal statusCd As String) As Boolean
            Select Case If(statusCd, String.Empty).Trim().ToUpperInvariant()
                Case FullyBreastfed, MostlyBreastfed, SomeBreastfed
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' The day the status started: StartDate, else the day it was recorded.
        ''' </summary>
        Friend ReadOnly Property StatusFrom() As Date
            Get
                If _startDate.HasValue Then
                    Return _startDate.Value.Date
                End If
                If _recordedDtDate <> Date.MinValue Then
                    Return _recordedDtDate.Date
                End If
                Return _recordedDt.Date
            End Get
        End Property

    End Class

End Namespace
