' Hosts a popup view for picking a participant's category. A presenter, injected through the
' Presenter property, supplies the data and the logic. On load, the view has the presenter prepare
' itself, binds the category list and the family binding sources to the presenter's data, and then
' presets or locks the category from the member's age and status flags. Category edits are sent to
' the presenter for validation, which reports back through SetStatusBarError and so enables or
' disables the forward buttons. The presenter must be assigned before OnLoad runs, since OnLoad
' and every button handler dereference it.
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Control
Imports Microsoft.Practices.ObjectBuilder

Public Class ParticipantCategory
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IParticipantCategory

    ''' <summary>
    ''' Assigned only by the Presenter setter; the ListChanged handler tests it for Nothing because
    ''' binding events can fire before injection.
    ''' </summary>
    Dim _presenter As ParticipantCategoryPresenter = Nothing
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Clearing TopLevel lets the form be hosted inside another container rather than shown as
        ' its own window.
        TopLevel = False
    End Sub


    ''' <summary>
    ''' ObjectBuilder builds a new presenter here, and the setter hands it a back-reference to this
    ''' view.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As ParticipantCategoryPresenter
        Set(ByVal value As ParticipantCategoryPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The presenter is readied before the binding sources read Data and CurrentFamilyMember
        ' below.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        BindParticipantTypes()

        bsFamily.DataSource = _presenter.Data
        bsFamilyMember.DataSource = _presenter.CurrentFamilyMember

        SetMemberProperties()

        ' In eligibility mode, Back/Next give way to the eligibility pair; btnBack_Click handles
        ' both back buttons.
        If _presenter.CheckEligibility Then
            btnCheckEligibilty.Visible = True
            btnCheckBack.Visible = True
            btnBack.Visible = False
            btnNext.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Warns when the participant category doesn't match the date of birth
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCategoryWarning()


        ' The rule applied: under age 1 must be flagged infant, ages 1 to 5 child, above 5
        ' neither; for example, age 3 without IsChild shows the warning.
        Dim oPartType As cParticipantType = CParticipantTypeListBindingSource.Current
        If oPartType.isNew = False Then
            _presenter._oldCategory = oPartType.ParticipantTypeCD

            Dim oParticipant As cParticipant = bsParticipant.Current
            If (oParticipant.AgeInYears >= 1 AndAlso oParticipant.AgeInYears <= 5 AndAlso Not oParticipant.IsChild) OrElse _
               (oParticipant.AgeInYears < 1 AndAlso Not oParticipant.IsInfant) OrElse _
               (oParticipant.AgeInYears > 5 AndAlso (oParticipant.IsInfant OrElse oParticipant.IsChild)) Then

                MessageBox.Show("Participant Category doesn't match with Date of Birth.", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    Private Sub SetMemberProperties()

        'If the member is an infant or child, category is read only
        Dim oPartType As cParticipantType = CParticipantTypeListBindingSource.Current
        Dim oMember As cParticipant
        ' For an existing category, the current code is stored on the presenter and infant or
        ' child members are locked to the first combo entry. For a new one, the code comes from
        ' the first participant's age: age 0 gets "I   ", ages 1 to 5 get "C   ", and older
        ' members stay editable. The bindings are then refreshed and the category validated.
        If oPartType.isNew = False Then
            _presenter._oldCategory = oPartType.ParticipantTypeCD

            oMember = bsParticipant.Current
            If oMember.IsInfant OrElse oMember.IsChild Then
                Me.cboCategory.SelectedIndex = 0
                cboCategory.ReadOnly = True
            End If
        Else
            oMember = _presenter.CurrentFamilyMember.cParticipantList(0)
            If oMember.AgeInYears < 1 Then
                CType(CParticipantTypeListBindingSource.Current, cParticipantType).ParticipantTypeCD = "I   "
                cboCategory.ReadOnly = True
            ElseIf oMember.AgeInYears <= 5 AndAlso Not _presenter.CurrentFamilyMember.cParticipantList(0).AgeInYears < 1 Then
                CType(CParticipantTypeListBindingSource.Current, cParticipantType).ParticipantTypeCD = "C   "
                cboCategory.ReadOnly = True
            End If

            CParticipantListBindingSource.ResetBindings(False)
            _presenter.Validate(oPartType)
        End If


        ' Miscarriage is editable only when breastfeeding, not-breastfeeding or pregnant is set.
        If oMember.IsBreastfeeding = False AndAlso oMember.IsNotBreastfeeding = False AndAlso oMember.IsPregnant = False Then
            chkMiscarriage.ReadOnly = True
        Else
            chkMiscarriage.ReadOnly = False
        End If

    End Sub

    'set the participant category
    Private Sub BindParticipantTypes()
        ' The combo shows LongDc text and stores the AssignedCd value.
        cboCategory.DisplayMember = "LongDc"
        cboCategory.ValueMember = "AssignedCd"
        'source the datasource from the control where we will later bind the resulting dataset
        cboCategory.DataSource = _presenter.PartTypeCodes
    End Sub

    Private Sub IParticipantCategory_SetStatusBarError(ByVal errorMessage As String) Implements IParticipantCategory.SetStatusBarError
        lblBaseStatus.Text = ""
        lblBaseStatus.Text = errorMessage

        ' An empty message enables both forward buttons; any text disables them.
        btnNext.Enabled = (errorMessage.Length = 0)
        btnCheckEligibilty.Enabled = (errorMessage.Length = 0)
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click, btnCheckBack.Click
        _presenter.RemoveParticipantAndClose()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        _presenter.UpdateParticipantAndClose()
    End Sub

    Private Sub CParticipantTypeListBindingSource_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles CParticipantTypeListBindingSource.ListChanged

        ' The old message is cleared first; only ItemChanged re-validates the current
        ' participant's first type entry.
        IParticipantCategory_SetStatusBarError("")
        If _presenter IsNot Nothing Then
            If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
                Dim oParticipantTypeList As List(Of cParticipantType) = DirectCast(CParticipantListBindingSource.Current, cParticipant).cParticipantTypeList
                _presenter.Validate(oParticipantTypeList(0))
            End If
        End If
    End Sub

    Private Sub btnCheckEligibilty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckEligibilty.Click

        _presenter.UpdateParticipantAndCheckEligibility()
    End Sub

    Private Sub bsParticpantType_CurrentItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsParticpantType.CurrentItemChanged

        If bsParticipant.Current IsNot Nothing Then
            ' Reapplies the miscarriage rule from SetMemberProperties whenever the participant
            ' type's current item changes; the flags are read late-bound from Current.
            chkMiscarriage.ReadOnly = Not (bsParticipant.Current.IsBreastfeeding OrElse bsParticipant.Current.IsNotBreastfeeding OrElse bsParticipant.Current.IsPregnant)
        End If

    End Sub
End Class
