' A popup that lets the user mark the current participant's latest application as VOC, pre-certify
' or neither, and keeps the application type code and the VOC dates in step with that choice. The
' injected presenter supplies the family member data and does validation, and it reports results
' back through SetStatusBarError. On load, the view asks the presenter to get ready, binds the
' first participant and that participant's last application, and validates. Each checkbox change
' and each edit to the bound application clears the status text and validates again, and the Next
' button stays enabled only while no error is shown.
Imports Microsoft.Practices.CompositeUI.WinForms
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library

<SmartPart()> _
Partial Public Class Application
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IApplication

    Private _presenter As ApplicationPresenter = Nothing
    Private extPopupBase As New TALMEBEX.Infrastructure.Control.WICExtender
    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.TopLevel = False

    End Sub


    ''' <summary>
    ''' The object builder injects a new presenter here before the form loads, and the setter links
    ''' the presenter back to this view, so OnLoad can depend on _presenter.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As ApplicationPresenter
        Set(ByVal value As ApplicationPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The presenter is told the view is ready before base loading, binding and validation run.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)

        'Added assignment of radio buttons to the extender WIPCORE-499
        Me.extPopupBase.SetToggle(Me.rdoPreCertify, True)
        Me.extPopupBase.SetToggle(Me.rdoVOC, True)


        ' Binding must come before the validation below, which reads bsApplication.Current.
        BindData()
        rdoPreCertify.Visible = _presenter.IsPreCertify
        AddHandler Me.rdoVOC.CheckedChanged, AddressOf rdoVOC_CheckedChanged
        AddHandler Me.rdoPreCertify.CheckedChanged, AddressOf rdoPreCertify_CheckedChanged
        If Not bsApplication.Current Is Nothing Then
            _presenter.Validate(CType(bsApplication.Current, cApplication), rdoVOC.Checked, rdoPreCertify.Checked)
        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing when the binding source has no current item, so callers that use members on
    ''' the result need a bound application.
    ''' </summary>
    Private ReadOnly Property CurrentApplication() As cApplication
        Get
            Dim oApplication As cApplication = Nothing
            If Not bsApplication Is Nothing AndAlso Not bsApplication.Current Is Nothing Then
                oApplication = CType(bsApplication.Current, cApplication)
            End If
            Return oApplication

        End Get
    End Property

#Region "Expand and Collapse"

    ''' <summary>
    ''' Expects at least one participant with at least one application, because the grpVOC line
    ''' reads IsVOC from the current item without a check.
    ''' </summary>
    Public Sub BindData()

        Me.bsParticipant.DataSource = _presenter.FamilyMember.cParticipantList(0)
        Me.bsApplication.DataSource = _presenter.FamilyMember.cParticipantList(0).cApplicationList
        ' The last application in the list becomes the one edited and validated by every later
        ' step.
        Me.bsApplication.MoveLast()

        'Setting on load: disabled if not VOC.
        grpVOC.Enabled = CType(bsApplication.Current, cApplication).IsVOC
    End Sub
#End Region

#Region "iApplication Implementation"

    Private Sub SetStatusBarError(ByVal errorMessage As String) Implements IApplication.SetStatusBarError
        lblBaseStatus.Text = ""
        lblBaseStatus.Text = errorMessage
        ' An empty message turns Next on, and any other text turns it off, so each error the
        ' presenter reports blocks moving forward.
        btnNext.Enabled = (errorMessage.Length = 0)

    End Sub

#End Region

#Region "Control Events"

    Private Sub rdoVOC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoVOC.CheckedChanged
        HandleCheckBoxEvents(True)
    End Sub

    Private Sub rdoPreCertify_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPreCertify.CheckedChanged
        HandleCheckBoxEvents(False)
    End Sub

    ''' <summary>
    ''' isVOCChecked tells which box raised the event, and it only matters when both boxes are
    ''' checked. For example, checking VOC while pre-certify is checked silently clears pre-certify
    ''' and sets the code to "VOC", while the reverse clears VOC, sets "PREC" and wipes the four VOC
    ''' dates.
    ''' </summary>
    Private Sub HandleCheckBoxEvents(ByVal isVOCChecked As Boolean)
        ' Any old error is cleared first, and the Validate call at the end can set it again.
        SetStatusBarError(String.Empty)
        'Disable VOC group if VOC not checked.
        grpVOC.Enabled = rdoVOC.Checked

        If rdoPreCertify.Checked AndAlso rdoVOC.Checked Then
            If isVOCChecked Then
                ' The handler is detached while the other box is unchecked in code, so that change
                ' does not run this method again, and it is then attached again.
                RemoveHandler Me.rdoPreCertify.CheckedChanged, AddressOf rdoPreCertify_CheckedChanged
                Me.rdoPreCertify.Checked = False
                AddHandler Me.rdoPreCertify.CheckedChanged, AddressOf rdoPreCertify_CheckedChanged
                Me.CurrentApplication.ApplicationTypeCd = "VOC"
            Else
                RemoveHandler Me.rdoVOC.CheckedChanged, AddressOf rdoVOC_CheckedChanged
                Me.rdoVOC.Checked = False
                AddHandler Me.rdoVOC.CheckedChanged, AddressOf rdoVOC_CheckedChanged

                Me.CurrentApplication.ApplicationTypeCd = "PREC"
                Me.CurrentApplication.VOCBenefitEndDt = Nothing
                Me.CurrentApplication.VOCBenefitStartDt = Nothing
                Me.CurrentApplication.VOCLastCertBegDt = Nothing
                Me.CurrentApplication.VOCLastCertEndDt = Nothing

                dtmBeneEnd.Value = Nothing
                dtmBeneStart.Value = Nothing
                dtmCertEnd.Value = Nothing
                dtmCertStart.Value = Nothing
            End If
        ElseIf rdoPreCertify.Checked Then
            RemoveHandler Me.rdoVOC.CheckedChanged, AddressOf rdoVOC_CheckedChanged
            Me.rdoVOC.Checked = False
            AddHandler Me.rdoVOC.CheckedChanged, AddressOf rdoVOC_CheckedChanged
            Me.CurrentApplication.ApplicationTypeCd = "PREC"

            Me.CurrentApplication.VOCBenefitEndDt = Nothing
            Me.CurrentApplication.VOCBenefitStartDt = Nothing
            Me.CurrentApplication.VOCLastCertBegDt = Nothing
            Me.CurrentApplication.VOCLastCertEndDt = Nothing

            dtmBeneEnd.Value = Nothing
            dtmBeneStart.Value = Nothing
            dtmCertEnd.Value = Nothing
            dtmCertStart.Value = Nothing
        ElseIf rdoVOC.Checked Then
            RemoveHandler Me.rdoPreCertify.CheckedChanged, AddressOf rdoPreCertify_CheckedChanged
            Me.rdoPreCertify.Checked = False
            AddHandler Me.rdoPreCertify.CheckedChanged, AddressOf rdoPreCertify_CheckedChanged
            Me.CurrentApplication.ApplicationTypeCd = "VOC"

        Else
            RemoveHandler Me.rdoVOC.CheckedChanged, AddressOf rdoVOC_CheckedChanged
            Me.rdoVOC.Checked = False
            AddHandler Me.rdoVOC.CheckedChanged, AddressOf rdoVOC_CheckedChanged

            RemoveHandler Me.rdoPreCertify.CheckedChanged, AddressOf rdoPreCertify_CheckedChanged
            Me.rdoPreCertify.Checked = False
            AddHandler Me.rdoPreCertify.CheckedChanged, AddressOf rdoPreCertify_CheckedChanged

            Me.CurrentApplication.VOCBenefitEndDt = Nothing
            Me.CurrentApplication.VOCBenefitStartDt = Nothing
            Me.CurrentApplication.VOCLastCertBegDt = Nothing
            Me.CurrentApplication.VOCLastCertEndDt = Nothing

            dtmBeneEnd.Value = Nothing
            dtmBeneStart.Value = Nothing
            dtmCertEnd.Value = Nothing
            dtmCertStart.Value = Nothing

            Me.CurrentApplication.ApplicationTypeCd = "REG"
        End If

        'Mark the certification and benefit dates as required when VOC is checked WIPCORE-530
        Me.extPopupBase.SetRequired(Me.lblCertEndDate, Me.rdoVOC.Checked)
        ' All four date labels are marked required exactly while VOC is checked.
        Me.extPopupBase.SetRequired(Me.lblCertStartDate, Me.rdoVOC.Checked)
        Me.extPopupBase.SetRequired(Me.lblLastBeneEndDate, Me.rdoVOC.Checked)
        Me.extPopupBase.SetRequired(Me.lblLastBeneStartDate, Me.rdoVOC.Checked)

        ' Validation runs last, so it sees the final type code and dates for the checkbox state.
        _presenter.Validate(CType(bsApplication.Current, cApplication), rdoVOC.Checked, rdoPreCertify.Checked)
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        _presenter.ParticipantCategoryPopUp()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        _presenter.EnrollmentPopUp()
    End Sub

#End Region

    ''' <summary>
    ''' Each list change clears the status, but only changes to an item's values cause validation.
    ''' Without the Nothing check, a ListChanged event that fires before a presenter is injected
    ''' would fail on the Validate call.
    ''' </summary>
    Private Sub bsApplication_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsApplication.ListChanged
        SetStatusBarError(String.Empty)
        If Not _presenter Is Nothing AndAlso e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
            _presenter.Validate(CType(bsApplication.Current, cApplication), rdoVOC.Checked, rdoPreCertify.Checked)
        End If
    End Sub
End Class
