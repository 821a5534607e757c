' Shows a popup that lists the presenter's current participants in a grid so the user can pick who
' should receive copied nutrition education goals. The injected presenter supplies the
' participants on load. OK passes the checked participants to the presenter's CopyGoals and then
' closes the view, while Cancel only closes it. The Presenter and LevelType properties must be set
' before the form loads, because OnLoad reads both.
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities

<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Public Class CopyNutritionEducationGoals
    Inherits Infrastructure.Layout.BaseClass_Simple_Popup
    Implements ICopyNutritionEducationGoals

    ''' <summary>
    ''' Backing field for LevelType, which OnLoad compares with the family state to decide whether
    ''' column 3 is shown.
    ''' </summary>
    Private _levelType As Integer

#Region "Constructors"

    Sub New()
        Me.InitializeComponent()
        ' Setting TopLevel to False lets the form be hosted inside another container rather than
        ' open as its own window.
        Me.TopLevel = False
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' OnViewReady runs before binding, so the presenter must already be injected and
        ' CurrentParticipants is read after it.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)


        ' set data sources
        Me.bsParticipants.DataSource = _presenter.CurrentParticipants


        ' Every participant starts checked, so pressing OK without changes copies the goals to all
        ' of them.
        For Each Participant As cParticipant In bsParticipants.List
            Participant.SelectedForCopying = True
        Next

        'change the header style of the data grid
        Dim headerStyle As New DataGridViewCellStyle()

        headerStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        headerStyle.BackColor = Color.MidnightBlue
        headerStyle.Font = New Font("Tahoma", 8.0!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        headerStyle.ForeColor = Color.WhiteSmoke
        headerStyle.WrapMode = DataGridViewTriState.[False]
        Me.grdParticipants.ColumnHeadersDefaultCellStyle = headerStyle

        ' Column 3 is IsHighRisk, the fourth column added in the designer; the family level hides
        ' it and any other value shows it, so reordering columns breaks this.
        If LevelType = Infrastructure.Interface.StateName.Family Then
            Me.grdParticipants.Columns.Item(3).Visible = False
        Else
            Me.grdParticipants.Columns.Item(3).Visible = True
        End If
    End Sub




    Public Property LevelType() As Integer Implements ICopyNutritionEducationGoals.LevelType
        Get
            Return _levelType
        End Get
        Set(ByVal value As Integer)
            _levelType = value
        End Set
    End Property
#End Region


#Region "Designer Dependency Properties"
    Private _presenter As CopyNutritionEducationGoalsPresenter = Nothing
    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As CopyNutritionEducationGoalsPresenter
        Set(ByVal value As CopyNutritionEducationGoalsPresenter)
            _presenter = value
            ' Links the presenter back to this view in the same step that stores it.
            _presenter.View = Me
        End Set
    End Property

#End Region

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _presenter.OnCloseView()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim newclientList As New Infrastructure.Interface.BusinessEntities.ClientList(Of cParticipant)
        ' Only checked participants are added; if none are checked, an empty list is still passed
        ' to CopyGoals.
        For Each Participant As cParticipant In bsParticipants.List
            If Participant.SelectedForCopying Then
                newclientList.Add(Participant)
            End If
        Next
        _presenter.CopyGoals(newclientList)


        ' The view closes only after CopyGoals returns.
        _presenter.OnCloseView()
    End Sub
End Class
