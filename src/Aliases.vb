' Shows a family member's aliases in an editable popup grid, sorted by recorded date with the
' newest first, and lets the user add and remove them. The injected presenter supplies the family
' member, new aliases, validation and delete confirmation. OnLoad binds bsMember and bsAliases to
' that family member and applies view-level restrictions. Removed aliases go to the member's
' deleted list, not just out of the grid. Validation results drive row state, closing and the
' status bar, and the modified date and user labels are recomputed from the aliases.
Option Explicit On

Imports TALMEBEX.Infrastructure.Control
Imports Microsoft.Practices.CompositeUI.WinForms
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports System.ComponentModel
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
<SmartPart()> _
Public Class Aliases
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IAliases
    Private extBase As New WICExtender
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.TopLevel = False
        grdAliases.AddRowButton = btnAddRow
        grdAliases.RemoveRowButton = btnRemoveRow
    End Sub

#End Region

#Region " Controller "

    Private _presenter As AliasesPresenter

    ''' <summary>
    ''' ObjectBuilder creates a new presenter here, and the setter links it back to this view. It
    ''' must run before OnLoad, which calls into _presenter.
    ''' </summary>
    <CreateNew()> Public WriteOnly Property Presenter() As AliasesPresenter
        Set(ByVal Value As AliasesPresenter)
            _presenter = Value
            _presenter.View = Me
        End Set
    End Property

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The presenter is readied before the base load runs, so FamilyMember is available for the
        ' binding below.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)

        ' Sort the alias list to display them in descending 
        ' order (Most rececnt updates)
        _presenter.FamilyMember.cFMAliasList.SortList("RecordedDt", ListSortDirection.Descending)

        SetBindingSource()
        grdAliases.SetGridStyle()
        grdAliases.SetSecurity(True, True, True)
        ' There is nothing to remove when the list is empty.
        If bsAliases.Count <= 0 Then
            btnRemoveRow.Enabled = False
        End If

        Me.EnableControls(_presenter.ViewLevel)

    End Sub

    ''' <summary>
    ''' The presenter can also call this through IAliases to rebind the grid after FamilyMember
    ''' changes.
    ''' </summary>
    Private Sub SetBindingSource() Implements IAliases.SetBindingSource

        bsMember.DataSource = _presenter.FamilyMember

        ' Sort the alias list to display them in descending 
        ' order (Most rececnt updates)
        _presenter.FamilyMember.cFMAliasList.SortList("RecordedDt", ListSortDirection.Descending)
        bsAliases.DataSource = _presenter.FamilyMember.cFMAliasList

        PopulateModifiedDateAndUser()

    End Sub

    ''' <summary>
    ''' A non-empty message disables Close, workspace closing and Add Row, and an empty one
    ''' re-enables them. For example, "" has length 0, so all three become True. Remove Row is left
    ''' as it is.
    ''' </summary>
    Private Sub SetStatusBarError(ByVal errorMessage As String) Implements IAliases.SetStatusBarError
        lblBaseStatus.Text = ""
        lblBaseStatus.Text = errorMessage
        btnClose.Enabled = (errorMessage.Length = 0)
        _presenter.MyWorkSpace.CanClose = btnClose.Enabled
        btnAddRow.Enabled = (errorMessage.Length = 0)
    End Sub

#End Region

#Region " btnAddRow_Click "
    Private Sub btnAddRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRow.Click
        bsAliases.AddNew()
        ' The blank alias is validated at once, so the grid shows its row state before the user
        ' types.
        grdAliases.RowValid = _presenter.Validate(CType(bsAliases.Current, cFMAlias))

        ' Focus moves to the first cell of the last grid row, where the new alias is expected to
        ' appear.
        grdAliases.CurrentCell = grdAliases.Rows(grdAliases.Rows.Count - 1).Cells(0)
        grdAliases.BeginEdit(True)
        btnRemoveRow.Enabled = True
    End Sub
#End Region

#Region " btnClose_Click "
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        MyBase.Close()
    End Sub
#End Region

#Region " btnRemoveRow_Click "
    Private Sub btnRemoveRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveRow.Click
        If _presenter.GetDeleteConfirmation("Alias") Then
            ' Add to the deleted list before removing from the active list: both lines read
            ' bsAliases.Current, and after the removal Current points at a different row.
            _presenter.FamilyMember.cFMAliasDeletedList.Add(CType(bsAliases.Current, cFMAlias))
            _presenter.FamilyMember.cFMAliasList.Remove(CType(bsAliases.Current, cFMAlias))
            SetStatusBarError("")
        End If

        ' The refresh runs even when the user declines the deletion.
        bsAliases.ResetBindings(False)

        If bsAliases.Count <= 0 Then
            btnRemoveRow.Enabled = False
        Else
            btnRemoveRow.Enabled = True
        End If

        PopulateModifiedDateAndUser()


    End Sub
#End Region

#Region "bsAliases_ListChanged"
    Private Sub bsAliases_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsAliases.ListChanged

        If e.ListChangedType = ListChangedType.ItemChanged Then
            ' The old message is cleared first, so an earlier edit's error does not linger while
            ' the current row is revalidated.
            SetStatusBarError("")
            grdAliases.RowValid = _presenter.Validate(CType(bsAliases.Current, cFMAlias))
        End If

        If e.ListChangedType = ListChangedType.ItemAdded Then
            PopulateModifiedDateAndUser()
        End If

    End Sub
#End Region

#Region "bsAliases_AddingNew"
    Private Sub bsAliases_AddingNew(ByVal sender As System.Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsAliases.AddingNew
        ' The presenter builds the new alias, so the binding source does not use a default
        ' constructor.
        e.NewObject = _presenter.CreateAlias
    End Sub
#End Region

#Region "PopulateModifiedDateAndUser"
    Private Sub PopulateModifiedDateAndUser()
        Dim iRowCount As Integer = 0
        Dim sModUser As String = String.Empty
        Dim dtModDate As Date = Date.MinValue

        ' This picks the alias with the latest LocalModifiedDt, and a tie keeps the first one
        ' found. For example, dates 03/01 and 05/02 show 05/02 and that alias's user.
        For iRowCount = 0 To bsAliases.DataSource.Count - 1
            Dim oAlias As cFMAlias = CType(bsAliases.DataSource(iRowCount), cFMAlias)
            If oAlias.LocalModifiedDt > dtModDate Then
                dtModDate = oAlias.LocalModifiedDt
                sModUser = oAlias.ModifiedUserName
            End If
        Next

        ' If the list is empty or no date beats Date.MinValue, both labels are cleared.
        If dtModDate <> Date.MinValue Then
            lblModifiedDate.Text = dtModDate.ToString("MM/dd/yyyy")
            lblModifiedUser.Text = sModUser
        Else
            lblModifiedDate.Text = String.Empty
            lblModifiedUser.Text = String.Empty
        End If
    End Sub
#End Region

#Region " OnFormClosing "
    Protected Overrides Sub OnFormClosing(ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' An invalid current alias cancels the close. Exit Sub skips the base call, so FormClosing
        ' subscribers are not raised.
        If Not _presenter.Validate(CType(bsAliases.Current, cFMAlias)) Then
            e.Cancel = True
            Exit Sub

        End If
        MyBase.OnFormClosing(e)
    End Sub
#End Region

#Region " EnableControls"
    Private Sub EnableControls(ByVal _viewlevel As Boolean)
        ' Only a True view level changes anything. Not(True) disables both buttons and locks the
        ' grid, and False leaves the controls as OnLoad set them.
        If _viewlevel = True Then
            btnAddRow.Enabled = Not (_viewlevel)
            btnRemoveRow.Enabled = Not (_viewlevel)
            grdAliases.ReadOnly = True
        End If
    End Sub
#End Region

End Class
