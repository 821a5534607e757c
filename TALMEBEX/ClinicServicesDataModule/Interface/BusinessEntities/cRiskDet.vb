Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' A risk assessed in a risk assessment: its code, its display name, and whether it was a
    ''' high risk for the participant's category when assessed.
    ''' </summary>
    Public Class cRiskDet
        Inherits BusinessEntityBase

        Private _participantRiskCd As String
        Private _name As String
        Private _highRiskIn As Boolean

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property ParticipantRiskCd() As String
            Get
                Return _participantRiskCd
            End Get
            Set(ByVal value As String)
                _participantRiskCd = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        ''' <summary>
        ''' True when the risk was a high risk for the participant's category when it was
        ''' assessed.
        ''' </summary>
        Public Property HighRiskIn() As Boolean
            Get
                Return _highRiskIn
            End Get
            Set(ByVal value As Boolean)
                _highRiskIn = value
            End Set
        End Property

        ''' <summary>
        ''' The order risks are listed in: by the number of the risk code, so that 201 comes before
        ''' 1001 (which a text sort would put first). A code that is not a number (or none) sorts
        ''' after every numbered one.
        ''' </summary>
        Public ReadOnly Property Risksort() As Integer
            Get
                Dim number As Integer
                If Integer.TryParse(If(_participantRiskCd, String.Empty).Trim(), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, number) Then
                    Return number
                End If
                Return Integer.MaxValue
            End Get
        End Property

    End Class

End Namespace
