' Popup view where the user picks a new member type for one family member from five radio buttons:
' endorser, additional endorser, inactive endorser, proxy and inactive proxy. The presenter is
' injected through the Presenter property, which also links it back to this view. OnLoad then
' readies the presenter, binds the family member, enables only the choices allowed for that member
' and the family's counts, and sets the labels. Each radio change revalidates the form, and the
' close button hands the five checked states to the presenter's OnCloseView.
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Layout
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports TALMEBEX.Infrastructure.Control
Imports Microsoft.Practices.ObjectBuilder
<SmartPart()> _
Public Class ChangeMemberType
    Inherits BaseClass_Simple_Popup
    Implements IChangeMemberType

    ''' <summary>
    ''' Set only by the Presenter setter, and every method here reads it, so injection must happen
    ''' before OnLoad runs.
    ''' </summary>
    Private _presenter As ChangeMemberTypePresenter
    Dim extBase As New TALMEBEX.Infrastructure.Control.WICExtender


    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.TopLevel = False   ' Required to mark the child form as a non-top form!
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The presenter is readied before the base load and before FamilyMember and Data are read
        ' below.
        Me._presenter.OnViewReady()
        MyBase.OnLoad(e)

        SetBindingSource()

        SetEnabledRadioButtons()

        ' Each of the five radio buttons is registered with the extender's toggle.
        extBase.SetToggle(rdoTypeAdditionalEndorser, True)
        extBase.SetToggle(rdoTypeEndorser, True)
        extBase.SetToggle(rdoTypeInactiveEndorser, True)
        extBase.SetToggle(rdoTypeInactiveProxy, True)
        extBase.SetToggle(rdoTypeProxy, True)

        SetLabels()

        If Not _presenter.FamilyMember.CurrentProxyEndorserApproval Is Nothing Then
            lblCurrentMemberTypeData.Text = _presenter.FamilyMember.CurrentProxyEndorserApproval.MemberType
        End If

        ' Counts members already marked proxy. For example, with MaxProxyNumber 2 and two proxies
        ' in the list, the proxy choice is disabled. This runs after SetEnabledRadioButtons, so it
        ' can only turn the button off, never back on.
        Dim intCount As Integer = 0
        For Each objFamilyMember As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _presenter.Data.cFamilyMemberList
            If objFamilyMember.IsProxy = True Then
                intCount = intCount + 1
            End If
        Next

        If intCount >= _presenter.MaxProxyNumber Then
            rdoTypeProxy.Enabled = False
        End If

        ' Same limit check for additional endorsers, compared against MaxParentGuardian2Number.
        Dim intParent2Count As Integer = 0
        For Each objFamilyMember As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _presenter.Data.cFamilyMemberList
            If objFamilyMember.IsAdditionalEndorser = True Then
                intParent2Count = intParent2Count + 1
            End If
        Next

        If intParent2Count >= _presenter.MaxParentGuardian2Number Then
            rdoTypeAdditionalEndorser.Enabled = False
        End If
    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
        MyBase.OnShown(e)
        ' When the member has no current type code, all five buttons start unchecked, so IsValid
        ' keeps the close button blocked until the user picks one.
        If String.IsNullOrEmpty(_presenter.FamilyMember.CurrentTypeCode) Then
            rdoTypeEndorser.Checked = False
            rdoTypeAdditionalEndorser.Checked = False
            rdoTypeInactiveEndorser.Checked = False
            rdoTypeProxy.Checked = False
            rdoTypeInactiveProxy.Checked = False
        End If
    End Sub

#Region " Properties "

    ''' <summary>
    ''' ObjectBuilder creates a new presenter and injects it here, and the setter gives that
    ''' presenter its back reference to this view.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As ChangeMemberTypePresenter
        Set(ByVal value As ChangeMemberTypePresenter)
            Me._presenter = value
            Me._presenter.View = Me
        End Set
    End Property

#End Region


#Region " Member Methods "

    ''' <summary>
    ''' Starts with every choice enabled and then only disables. Only the first true flag in the
    ''' ElseIf chain disables its button, so a member with several flags set loses only the earliest
    ''' one in the order endorser, additional, inactive endorser, proxy, inactive proxy.
    ''' </summary>
    Private Sub SetEnabledRadioButtons()
        rdoTypeEndorser.Enabled = True
        rdoTypeAdditionalEndorser.Enabled = True
        rdoTypeInactiveEndorser.Enabled = True
        rdoTypeProxy.Enabled = True
        rdoTypeInactiveProxy.Enabled = True

        Dim SetBoolean As Boolean = True       'set in order let below code can be executed

        'Disable current selected button.
        If SetBoolean = _presenter.FamilyMember.IsEndorser Then
            rdoTypeEndorser.Enabled = False
        ElseIf SetBoolean = _presenter.FamilyMember.IsAdditionalEndorser Then
            rdoTypeAdditionalEndorser.Enabled = False
        ElseIf SetBoolean = _presenter.FamilyMember.IsInactiveEndorser Then
            rdoTypeInactiveEndorser.Enabled = False
        ElseIf SetBoolean = _presenter.FamilyMember.IsProxy Then
            rdoTypeProxy.Enabled = False
        ElseIf SetBoolean = _presenter.FamilyMember.IsInactiveProxy Then
            rdoTypeInactiveProxy.Enabled = False
        End If


        ' Inactive proxy is offered only to a current proxy that also has a type code.
        If _presenter.FamilyMember.IsProxy = False OrElse String.IsNullOrEmpty(_presenter.FamilyMember.CurrentTypeCode) Then
            rdoTypeInactiveProxy.Enabled = False
        End If

        ' Inactive endorser is offered only to a member who is an endorser or an additional
        ' endorser.
        If _presenter.FamilyMember.IsEndorser = False AndAlso _presenter.FamilyMember.IsAdditionalEndorser = False Then
            rdoTypeInactiveEndorser.Enabled = False
        End If

        ' The endorser choice is removed whenever the presenter reports that an endorser already
        ' exists, regardless of the flags above.
        If _presenter.EndorserExists() = True Then
            rdoTypeEndorser.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Set the endorser radio button labels.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetLabels()
        rdoTypeEndorser.Text = _presenter.EndorserLabel
        rdoTypeAdditionalEndorser.Text = "Additional " & _presenter.EndorserLabel
        rdoTypeInactiveEndorser.Text = "Inactive " & _presenter.EndorserLabel
    End Sub

    ''' <summary>
    ''' Binds the presenter's family member to the form's binding source.
    ''' </summary>
    Private Sub SetBindingSource() Implements IChangeMemberType.SetBindingSource
        Me.bsFamilyMember.DataSource = _presenter.FamilyMember()
    End Sub

    ''' <summary>
    ''' Besides returning the result, this updates the status label and the close button. It returns
    ''' False and disables close when no button is checked, and clears the message when one is
    ''' checked.
    ''' </summary>
    Private Function IsValid() As Boolean
        Dim blnValid As Boolean = True

        If (Not rdoTypeEndorser.Checked AndAlso Not rdoTypeAdditionalEndorser.Checked AndAlso _
            Not rdoTypeInactiveEndorser.Checked AndAlso Not rdoTypeProxy.Checked AndAlso Not rdoTypeInactiveProxy.Checked) Then
            blnValid = False
            lblBaseStatus.Text = "Member Type is required."
            btnClose.Enabled = False
        Else
            lblBaseStatus.Text = String.Empty
            btnClose.Enabled = True
        End If
        Return blnValid
    End Function
#End Region

#Region " Events "

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' The presenter receives the choice only when one button is checked. The arguments run
        ' endorser, additional, proxy, inactive endorser, inactive proxy, which differs from the
        ' button order elsewhere.
        If Me.IsValid Then
            Dim boolRemoveOnly As Boolean = False
            If Not rdoTypeAdditionalEndorser.Checked AndAlso Not rdoTypeEndorser.Checked AndAlso Not rdoTypeInactiveEndorser.Checked AndAlso Not rdoTypeInactiveProxy.Checked AndAlso Not rdoTypeProxy.Checked Then
                boolRemoveOnly = True
            End If
            _presenter.OnCloseView(rdoTypeEndorser.Checked, rdoTypeAdditionalEndorser.Checked, rdoTypeProxy.Checked, rdoTypeInactiveEndorser.Checked, rdoTypeInactiveProxy.Checked, boolRemoveOnly)
        End If
    End Sub

    ''' <summary>
    ''' Each CheckedChanged handler reruns IsValid so the status text and close button follow the
    ''' current selection.
    ''' </summary>
    Private Sub rdoTypeAdditionalEndorser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTypeAdditionalEndorser.CheckedChanged
        Me.IsValid()
    End Sub

    Private Sub rdoTypeEndorser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTypeEndorser.CheckedChanged
        Me.IsValid()
    End Sub

    Private Sub rdoTypeInactiveEndorser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTypeInactiveEndorser.CheckedChanged
        Me.IsValid()
    End Sub

    Private Sub rdoTypeInactiveProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTypeInactiveProxy.CheckedChanged
        Me.IsValid()
    End Sub

    Private Sub rdoTypeProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTypeProxy.CheckedChanged
        Me.IsValid()
    End Sub
#End Region

End Class
