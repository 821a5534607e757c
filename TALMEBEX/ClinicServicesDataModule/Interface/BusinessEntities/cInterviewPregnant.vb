Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The nutrition interview of a pregnant participant.
    ''' </summary>
    Public Class cInterviewPregnant
        Inherits InterviewEvaluation

        ''' <summary>
        ''' Nullable, so Nothing stays distinct from an explicit False. Reading Value while it is
        ''' Nothing throws, so test HasValue first or use GetValueOrDefault.
        ''' </summary>
        Private _bFInterestIn As Boolean?
        ''' <summary>
        ''' Free text stored as given, Nothing until assigned.
        ''' </summary>
        Private _healthMedicalTextbox2 As String
        ''' <summary>
        ''' Both preparation texts are plain strings with no checks, kept exactly as assigned.
        ''' </summary>
        Private _bFPreparationTextbox1 As String
        Private _bFPreparationTextbox2 As String
        ''' <summary>
        ''' This class keeps its own copy, independent of the same-named fields in the other
        ''' interview classes.
        ''' </summary>
        Private _socialEnvironmentTextbox1 As String
        ''' <summary>
        ''' Initialised here, so a loaded interview starts with an empty risk list.
        ''' </summary>
        Private _cPregnantInterviewRiskList As New ClientList(Of cPregnantInterviewRisk)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigning Nothing clears the answer back to no value, rather than to False.
        ''' </summary>
        Public Property BFInterestIn() As Boolean?
            Get
                Return _bFInterestIn
            End Get
            Set(ByVal value As Boolean?)
                _bFInterestIn = value
            End Set
        End Property

        Public Property HealthMedicalTextbox2() As String
            Get
                Return _healthMedicalTextbox2
            End Get
            Set(ByVal value As String)
                _healthMedicalTextbox2 = value
            End Set
        End Property

        Public Property BFPreparationTextbox1() As String
            Get
                Return _bFPreparationTextbox1
            End Get
            Set(ByVal value As String)
                _bFPreparationTextbox1 = value
            End Set
        End Property

        Public Property BFPreparationTextbox2() As String
            Get
                Return _bFPreparationTextbox2
            End Get
            Set(ByVal value As String)
                _bFPreparationTextbox2 = value
            End Set
        End Property

        Public Property SocialEnvironmentTextbox1() As String
            Get
                Return _socialEnvironmentTextbox1
            End Get
            Set(ByVal value As String)
                _socialEnvironmentTextbox1 = value
            End Set
        End Property

        Public Property cPregnantInterviewRiskList() As ClientList(Of cPregnantInterviewRisk)
            Get
                Return _cPregnantInterviewRiskList
            End Get
            Set(ByVal value As ClientList(Of cPregnantInterviewRisk))
                ' Nothing becomes a new empty list, so the getter never returns Nothing. Replacing
                ' the list detaches any previously handed-out reference.
                _cPregnantInterviewRiskList = If(value, New ClientList(Of cPregnantInterviewRisk))
            End Set
        End Property

    End Class

End Namespace
