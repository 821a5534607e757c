' Copies completed nutrition education records onto chosen participants of the data module's
' benefit family. Family data and participants come from the injected clinic services data module,
' and topic lists come from the nutrition service. CopyCompletedNtrEdus gets each participant's
' topics through the default property. It gathers the counseling points and pamphlets of "Family
' Care Plan" topics and adds one new completed record per typed participant. OnCloseView closes
' the view, disposes it if it is disposable, and then disposes the presenter.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Imports TALMEBEX.LoginController.Interface
Imports TALMEBEX.LoginController.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.NutritionController.Interface.BusinessEntities
Imports TALMEBEX.NutritionController.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services


Public Class CopyCompletedFamilyNtrnEduPresenter
    Inherits Presenter(Of ICopyCompletedFamilyNtrnEdu)


    ''' <summary>
    ''' Set only by the constructor. Data, FamilyMember, CurrentParticipants and both topic
    ''' properties read state through it.
    ''' </summary>
    Private _datamodule As TALMEBEX.ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService


    Public Overrides Sub OnViewReady()

        MyBase.OnViewReady()

    End Sub

  
    Public Sub New(<ServiceDependency()> ByVal dataModule As IClinicServicesDataModuleService)
        MyBase.New()
        _datamodule = dataModule
 
    End Sub

    Private _nutritionService As INutritionService

    ''' <summary>
    ''' The container sets this. Both topic properties call the nutrition service, so it must be
    ''' injected before they are read.
    ''' </summary>
    <ServiceDependency()> _
    WriteOnly Property NutritionService() As INutritionService
        Set(ByVal value As INutritionService)
            _nutritionService = value
        End Set
    End Property

    Private _userLoginService As ILoginService


    <ServiceDependency()> _
    WriteOnly Property UserLoginService() As ILoginService
        Set(ByVal value As ILoginService)
            _userLoginService = value
        End Set
    End Property


    Public ReadOnly Property Data() As cBenefitFamily
        Get
            Return _datamodule.BenefitFamily

        End Get
    End Property

    Public ReadOnly Property FamilyMember() As cFamilyMember
        Get
            Return _datamodule.CurrentFamilyMember

        End Get
    End Property

    ''' <summary>
    ''' Returns an empty list unless the data module's current participant and its type are both
    ''' set. The type code is trimmed and upper-cased before the call, so " pg " is sent as "PG".
    ''' </summary>
    Default Public ReadOnly Property NutritionEducationTopicsActive(ByVal partType As String) As List(Of cNutritionEducationTopicReadOnly)
        Get
            Dim ml As New List(Of cNutritionEducationTopicReadOnly)

            If _datamodule.CurrentParticipant IsNot Nothing AndAlso _datamodule.CurrentParticipant.CurrentParticipantType IsNot Nothing Then


                ml = _nutritionService.GetNutritionEducationTopicsWithCouselingPoints(True, partType.Trim.ToUpper)


            End If
            Return ml

        End Get
    End Property


    ''' <summary>
    ''' Uses the same guard as the default property and also passes BenefitFamily.LocalAgencyId, so
    ''' BenefitFamily must be set once the guard passes. Both branches return an empty list when the
    ''' guard fails.
    ''' </summary>
    Public ReadOnly Property NutritionPamphletsActive(ByVal partType As String) As List(Of cNutritionEducationTopicReadOnly)
        Get
            Dim ml As New List(Of cNutritionEducationTopicReadOnly)
            Dim ml2 As New List(Of cNutritionEducationTopicReadOnly)
            If _datamodule.CurrentParticipant IsNot Nothing AndAlso _datamodule.CurrentParticipant.CurrentParticipantType IsNot Nothing Then

                ml = _nutritionService.GetNutritionEducationTopicsWithPamphlets(True, partType.Trim.ToUpper, _datamodule.BenefitFamily.LocalAgencyId)
                Return ml
            End If
            Return ml2
        End Get
    End Property


    Public ReadOnly Property CurrentParticipants() As ClientList(Of cParticipant)
        Get
            Return _datamodule.BenefitFamily.CurrentParticipants
        End Get

    End Property

    ''' <summary>
    ''' Only adds new records to each participant's in-memory list. Nothing is saved here, and
    ''' participants with no type are skipped.
    ''' </summary>
    Public Sub CopyCompletedNtrEdus(ByVal selectedList As ClientList(Of cParticipant))
        Dim ptList As New List(Of cNutritionEducationTopicReadOnly)
        Dim pstList As New List(Of cNutritionEducationSubTopicReadOnly)

        Dim cNtrEd As cCompletedNtrEd

        For Each participant As cParticipant In selectedList
            ' Created fresh for each participant so that points and pamphlets from one participant
            ' never carry over to the next.
            Dim pamphlets As New List(Of cNutritionEducationPamphletReadOnly)
            Dim cpts As New List(Of cNutritionEducationCounselingPointReadOnly)
            If participant.CurrentParticipantType IsNot Nothing Then
                ' Goes through the default property, so this list is empty when the data module's
                ' current participant has no type, even if this participant has one.
                ptList = Me.NutritionEducationTopicsActive(participant.CurrentParticipantType.ParticipantTypeCD.Trim().ToUpper)
                If ptList.Count > 0 Then
                    For Each pt As cNutritionEducationTopicReadOnly In ptList
                        ' The match is exact and case-sensitive. If several topics have this name,
                        ' their points and pamphlets all accumulate.
                        If pt.Name = "Family Care Plan" Then
                            pstList = pt.cNutritionEducationSubTopicReadOnlyList
                            If pstList.Count > 0 Then
                                For i As Integer = 0 To pstList.Count - 1
                                    ' Concatenates the counseling points of every subtopic. A
                                    ' point that appears under two subtopics is added twice.
                                    cpts.AddRange(pstList(i).cNutritionEducationCounselingPointReadOnlyList)
                                Next
                            End If
                            If pt.cNutritionEducationPamphletReadOnlyList.Count > 0 Then
                                For p As Integer = 0 To pt.cNutritionEducationPamphletReadOnlyList.Count - 1
                                    pamphlets.Add(pt.cNutritionEducationPamphletReadOnlyList(p))
                                Next
                            End If

                        End If
                    Next
                End If
                ' create a new participant completed nutrition education as a task.
                ' A record is added for every typed participant, even when no "Family Care Plan"
                ' topic was found.
                cNtrEd = New cCompletedNtrEd(True, participant.ID)
                ' New records are stamped with the current time and get fixed false flags for
                ' high-risk follow-up and refusal.
                cNtrEd.RecordedDt = DateTime.Now
                cNtrEd.HighRiskFollowUpIn = False
                cNtrEd.LA_ID = Me.Data.LocalAgencyId
                cNtrEd.RefusedIn = False

                ' adding category from FCP 
                If cpts.Count > 0 Then
                    For Each cp As cNutritionEducationCounselingPointReadOnly In cpts
                        ' Each child row is linked by cNtrEd.ID, as set when the record was
                        ' constructed, and by the source point's ID.
                        cNtrEd.cParticipantCounselingPointList.Add(New cParticipantCounselingPoint(True, cNtrEd.ID, cp.ID))
                    Next
                End If
                For Each pmt As cNutritionEducationPamphletReadOnly In pamphlets
                    cNtrEd.cParticipantPamphletList.Add(New cParticipantPamphlet(True, cNtrEd.ID, pmt.ID))
                Next
                ' The record is attached to the participant object that was passed in, so the
                ' caller's selectedList sees the change.
                participant.cCompletedNtrEdList.Add(cNtrEd)
            End If
        Next

    End Sub


#Region "View Events Handlers"
    ''' <summary>
    ''' Closes the view first, then disposes it if it implements IDisposable, and finally disposes
    ''' this presenter. The presenter must not be used afterwards.
    ''' </summary>
    Public Sub OnCloseView()
        MyBase.CloseView()
        If TypeOf Me.View Is IDisposable Then DirectCast(Me.View, IDisposable).Dispose()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Forwards to OnCloseView and ignores the Boolean carried in the event arguments.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        OnCloseView()

    End Sub
#End Region
#Region "Event Handlers"

#End Region
End Class
