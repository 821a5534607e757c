''' <summary>
''' Hosts a participant search popup in which the user turns name, sex and birth-date filters on or
''' off, based on the presenter's FamilyMember, runs the search and picks a result row. The
''' presenter is injected through the write-only Presenter property, which also gives it this view.
''' OnLoad then fills the controls from that presenter and validates. WriteDisplayText and
''' btnSearch_Click build the same criteria, one as readable text and one as arguments to
''' GetSearchResults. BindFilteredList turns the returned entities into a DataTable by reflection so
''' the grid can sort them. The _searchClicked flag and the status message decide together whether
''' Next is enabled.
''' </summary>
<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Public Class DualParticipantSearch
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IDualParticipantSearch
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Setting TopLevel to False lets this form be placed inside another container as a child
        ' control rather than open as its own window.
        Me.TopLevel = False

    End Sub
    Dim extBase As New TALMEBEX.Infrastructure.Control.WICExtender
    Private _presenter As DualParticipantSearchPresenter = Nothing
    ''' <summary>
    ''' Stays False until the first search, so SetStatusBarError keeps Next disabled before any
    ''' results exist.
    ''' </summary>
    Private _searchClicked As Boolean = False
    <Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As DualParticipantSearchPresenter
        Set(ByVal value As DualParticipantSearchPresenter)
            _presenter = value
            ' Gives the presenter its view, so presenter calls such as SetStatusBarError come back
            ' to this form.
            _presenter.View = Me
        End Set
    End Property
    ''' <summary>
    ''' Holds the DefaultView of the table built by BindFilteredList, which the grid is bound to.
    ''' </summary>
    Private dView As New DataView
    ''' <summary>
    ''' Every sort header click is recorded here, and only the last two entries are compared to
    ''' choose the sort direction.
    ''' </summary>
    Private clickeditems As New ArrayList()
    Private Asc As Boolean = False
    ''' <summary>
    ''' Raised when the form is displayed.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' The presenter is readied first, and the FamilyMember and code lists it supplies are only
        ' read after this call.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        extBase.SetRequired(lblSex, True)
        Me.txtFirstName.Text = Me._presenter.FamilyMember.FirstName
        Me.txtLastName.Text = Me._presenter.FamilyMember.LastName
        Me.cboSex.ValueMember = "AssignedCd"
        Me.cboSex.DisplayMember = "LongDc"
        Me.cboSex.MyList = Me._presenter.SexCodes.cCodeList
        Me.cboSex.MyActiveList = Me._presenter.ActiveSexCodes.cCodeList
        WriteDisplayText()
        ' Only the first participant is bound. Edits to it raise ListChanged, which runs
        ' validation again.
        Me.bsParticipant.DataSource = Me._presenter.FamilyMember.cParticipantList(0)
        _presenter.Validate(True, 0)
        With grdSearchResults
            .Columns(4).HeaderText = _presenter.EndorserLabel
            grdSearchResults.SetGridStyle()
            .Columns(0).Frozen = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = False
        End With
        Me.cboSex.Focus()
    End Sub
    ''' <summary>
    ''' Receives error message and displays in status bar.
    ''' </summary>
    Private Sub SetStatusBarError(ByVal errorMessage As String, ByVal disableSearchButton As Boolean) Implements IDualParticipantSearch.SetStatusBarError
        ' The label is cleared before the message is set, so an empty message leaves no old text
        ' behind.
        lblBaseStatus.Text = ""
        lblBaseStatus.Text = errorMessage
        ' The Search button is only changed when the caller asks for it, and it is enabled only
        ' when the message is empty.
        If disableSearchButton Then
            btnSearch.Enabled = errorMessage.Length = 0
        End If
        ' Next needs a search to have run, and then either no error or a message containing
        ' "9032".
        btnNext.Enabled = _searchClicked AndAlso (errorMessage.Equals(String.Empty) OrElse errorMessage.Contains("9032"))
    End Sub
    ''' <summary>
    ''' Writes search criteria used for search in a text control
    ''' </summary>
    Private Sub WriteDisplayText()
        Dim displayText As String = String.Empty
        If chkFirstName.Checked Then
            displayText = "First Name begins with " & _presenter.FamilyMember.FirstName.Substring(0, 1) & "%"
        Else
            displayText = "First Name equals " & _presenter.FamilyMember.FirstName
        End If
        displayText &= vbCrLf & "And" & vbCrLf
        If chkLastName.Checked Then
            If _presenter.FamilyMember.LastName.Length > 2 Then
                displayText &= "Last Name begins with " & _presenter.FamilyMember.LastName.Substring(0, 3) & "%"
            Else
                displayText &= "Last Name begins with " & _presenter.FamilyMember.LastName & "%"
            End If
        Else
            displayText &= "Last Name equals " & _presenter.FamilyMember.LastName
        End If
        ' The sex line only appears when an entry past the first list position is selected.
        If chkSex.Checked AndAlso cboSex.SelectedIndex > 0 Then
            displayText &= vbCrLf & "And" & vbCrLf
            displayText &= "Sex equals " & cboSex.SelectedValue.ToString()
        End If
        If _presenter.FamilyMember.BirthDtDate.HasValue AndAlso chkDOB.Checked Then
            ' A birth date equal to DateTime.MinValue is treated as unset and left out of the
            ' text.
            If Not _presenter.FamilyMember.BirthDtDate.Value.Equals(DateTime.MinValue) Then
                displayText &= vbCrLf & "And" & vbCrLf
                displayText &= "Date of Birth equals " & _presenter.FamilyMember.BirthDtDate.Value.ToShortDateString()
            End If
        End If
        rtbSearchText.Text = displayText
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        _presenter.ExistingMemberCategoryPopUp()
    End Sub
    Private Sub chkFirstName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFirstName.CheckedChanged
        WriteDisplayText()
    End Sub
    Private Sub chkLastName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLastName.CheckedChanged
        WriteDisplayText()
    End Sub
    Private Sub chkSex_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSex.CheckedChanged
        WriteDisplayText()
    End Sub
    Private Sub chkDOB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDOB.CheckedChanged
        WriteDisplayText()
    End Sub
    Private Sub dtmDOB_ValidDateEntered(ByVal sender As System.Object, ByVal e As System.EventArgs)
        WriteDisplayText()
    End Sub
    Private Sub cboSex_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSex.SelectedIndexChanged
        WriteDisplayText()
    End Sub
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        _presenter.ParticpantCategoryPopUp()
    End Sub
    ''' <summary>
    ''' Each checked box turns a name into a wildcard prefix taken from FamilyMember. Each unchecked
    ''' box uses the text box as typed. Sex and birth date stay Nothing unless their box is checked.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim firstName As String = String.Empty
        Dim lastName As String = String.Empty
        Dim sex As String = Nothing
        Dim dob As Nullable(Of DateTime) = Nothing
        If chkFirstName.Checked Then
            firstName = _presenter.FamilyMember.FirstName.Substring(0, 1) & "%"
        Else
            firstName = Me.txtFirstName.Text()
        End If
        If chkLastName.Checked Then
            If _presenter.FamilyMember.LastName.Length > 2 Then
                lastName = _presenter.FamilyMember.LastName.Substring(0, 3) & "%"
            Else
                lastName = _presenter.FamilyMember.LastName & "%"
            End If
        Else
            lastName = Me.txtLastName.Text()
        End If
        If chkSex.Checked Then
            sex = CStr(cboSex.SelectedValue)
        End If
        If chkDOB.Checked Then
            dob = _presenter.FamilyMember.BirthDtDate
        End If
        ' Set before the presenter call, so any status message raised during the search can
        ' already enable Next.
        _searchClicked = True
        Dim list As TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cDualParticipantSearch) = _presenter.GetSearchResults(firstName, chkFirstName.Checked, lastName, chkLastName.Checked, sex, dob).cDualParticipantSearchList
        BindFilteredList(list)
    End Sub

    ''' <summary>
    ''' Builds one DataTable column per property of the first item, and one row per item, so the
    ''' grid binds to a sortable DataView. An empty list is bound directly, which leaves the grid
    ''' with no rows.
    ''' </summary>
    Public Sub BindFilteredList(ByVal list As TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cDualParticipantSearch))
        Dim dynDatatable As New DataTable

        If list.Count > 0 Then
            'Dynamically add columns
            Dim pis() As System.Reflection.PropertyInfo = list(0).GetType().GetProperties

            Dim columns As New List(Of String)
            For Each pi As System.Reflection.PropertyInfo In pis
                Dim typename As String = pi.PropertyType.Name.ToString
                ' Nullable property types are reduced here. Nullable Int32 and Nullable DateTime
                ' keep their base type, and any other Nullable becomes String. For example,
                ' Nullable(Of Int32) has FullName starting "System.Nullable`1[[System.Int32", so
                ' the column type becomes "System.Int32".
                If typename.StartsWith("Nullable`1") Then
                    typename = "String"
                End If
                If pi.PropertyType.FullName.StartsWith("System.Nullable`1[[System.Int32") Then
                    typename = "Int32"
                End If
                If pi.PropertyType.FullName.StartsWith("System.Nullable`1[[System.DateTime") Then
                    typename = "DateTime"
                End If

                typename = "System." & typename

                Dim type As System.Type = System.Type.GetType(typename)

                ' A Hashtable property gets an untyped column instead of a typed one.
                If typename <> "System.Hashtable" Then
                    dynDatatable.Columns.Add(pi.Name, type)
                    ' The names are stored in the same order as the columns, so getValues returns
                    ' values in column order.
                    columns.Add(pi.Name)
                Else
                    dynDatatable.Columns.Add(pi.Name)
                    columns.Add(pi.Name)
                End If

            Next

            For Each item As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cDualParticipantSearch In list
                Dim instanceValues As Object() = getValues(columns, item)
                dynDatatable.Rows.Add(instanceValues)
            Next
            dView = dynDatatable.DefaultView
            Me.grdSearchResults.DataSource = dView
        Else
            Me.grdSearchResults.DataSource = list
        End If
    End Sub

    ''' <summary>
    ''' Reads each named property from the instance by reflection. Position i of the result matches
    ''' columns(i), which matches the DataTable column order.
    ''' </summary>
    Public Function getValues(ByVal columns As List(Of String), ByVal instance As Object) As Object()
        Dim values(columns.Count - 1) As Object
        Dim i As Int16 = 0
        For i = 0 To values.Length - 1
            values(i) = instance.GetType().GetProperty(columns(i)).GetValue(instance, Nothing)
        Next
        Return values
    End Function


    Private Sub grdSearchResults_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grdSearchResults.ColumnHeaderMouseClick
        If Me.grdSearchResults.RowCount > 0 Then
            Dim sortexpression As String = Me.grdSearchResults.Columns(e.ColumnIndex).DataPropertyName

            ' The same column clicked twice in a row alternates the direction. Clicking A gives
            ' ascending, A again gives descending, and A a third time gives ascending. Clicking a
            ' different column B always starts ascending.
            clickeditems.Add(sortexpression)
            Dim index As Integer = clickeditems.Count

            Dim order As Integer
            If index >= 2 Then
                Dim previouscolumn As String = clickeditems.Item(index - 2).ToString()
                If previouscolumn = sortexpression Then
                    If Asc = True Then
                        order = 1
                    Else
                        order = 0
                    End If
                Else
                    order = 0
                End If
            Else
                order = 0
            End If

            If order = 0 Then
                Me.grdSearchResults.Sort(Me.grdSearchResults.Columns(e.ColumnIndex), System.ComponentModel.ListSortDirection.Ascending)
                Asc = True
            Else
                Me.grdSearchResults.Sort(Me.grdSearchResults.Columns(e.ColumnIndex), System.ComponentModel.ListSortDirection.Descending)
                Asc = False
            End If
            Me.grdSearchResults.Refresh()
        End If
    End Sub

    Private Sub bsParticipant_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsParticipant.ListChanged
        ' The presenter check covers ListChanged events raised before the Presenter property has
        ' been set. Only item edits trigger validation.
        If _presenter IsNot Nothing AndAlso e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
            _presenter.Validate(True, 0)
        End If
    End Sub

    Private Sub DualParticipantSearch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Focus is set again once the form is visible, because the Focus call in OnLoad runs
        ' before the form is shown.
        Me.cboSex.Focus()
    End Sub

    Private Sub grdSearchResults_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdSearchResults.CellContentClick
        ' A negative row index is the header row and is ignored. Clicking either ID column opens
        ' the popup for that row's PersonIDColumn value.
        If e.RowIndex >= 0 Then
            If Me.grdSearchResults.Columns(e.ColumnIndex).Name = "FamilyIDColumn" Or Me.grdSearchResults.Columns(e.ColumnIndex).Name = "PersonIDColumn" Then
                _presenter.RaiseEventPopUp(CInt(Me.grdSearchResults.Rows(e.RowIndex).Cells("PersonIDColumn").Value), True)

            End If
        End If
    End Sub
End Class
