Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The nutrition interview of a child.
    ''' </summary>
    Public Class cInterviewChild
        Inherits InfantChildInterview

        ''' <summary>
        ''' Free text stored exactly as assigned, with no trimming or length limit.
        ''' </summary>
        Private _socialEnvironmentTextbox1 As String
        ''' <summary>
        ''' Initialised here, so a loaded record exposes an empty list rather than Nothing before
        ''' any assignment.
        ''' </summary>
        Private _cChildInterviewRiskList As New ClientList(Of cChildInterviewRisk)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property SocialEnvironmentTextbox1() As String
            Get
                Return _socialEnvironmentTextbox1
            End Get
            Set(ByVal value As String)
                _socialEnvironmentTextbox1 = value
            End Set
        End Property

        Public Property cChildInterviewRiskList() As ClientList(Of cChildInterviewRisk)
            Get
                Return _cChildInterviewRiskList
            End Get
            Set(ByVal value As ClientList(Of cChildInterviewRisk))
                ' Assigning Nothing installs a fresh empty list, so the getter never returns
                ' Nothing. Any assignment replaces the list object, and code still holding the old
                ' list no longer sees this interview's risks.
                _cChildInterviewRiskList = If(value, New ClientList(Of cChildInterviewRisk))
            End Set
        End Property

    End Class

End Namespace
