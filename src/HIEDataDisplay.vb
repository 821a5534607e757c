Imports TALMEBEX.PopUpModule.HIEDataDisplayPresenter
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions

Public Class HIEDataDisplay
    Inherits Infrastructure.Layout.BaseClass_Simple_Popup
    Implements IHIEDataDisplay


#Region " Declaration "

    Private _presenter As HIEDataDisplayPresenter = Nothing

#End Region

#Region " Instantiation "

    Public Sub New()
        MyBase.New
        InitializeComponent()
        ' With TopLevel off, the form can be added to another control's Controls as a child
        ' instead of opening as its own window.
        TopLevel = False
    End Sub

    ''' <summary>
    ''' ObjectBuilder creates a new presenter when it builds this view and injects it here. The
    ''' setter links the presenter back to this view. It must be set before OnLoad, which calls
    ''' _presenter without a Nothing check.
    ''' </summary>
    <Global.Microsoft.Practices.ObjectBuilder.CreateNew()> _
    Public WriteOnly Property Presenter() As HIEDataDisplayPresenter
        Set(ByVal value As HIEDataDisplayPresenter)
            _presenter = value
            _presenter.View = Me
        End Set
    End Property

#End Region

#Region " Event Handlers "

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' OnViewReady runs before the base Load, so Load subscribers see the view after the
        ' presenter has run.
        _presenter.OnViewReady()

        MyBase.OnLoad(e)
    End Sub

#End Region

#Region " IHIEDataDisplay Implementation "

    Public Sub DisplayAnthroAndBloodwork(ByVal birthAnthro As DataTable, ByVal anthroCompareDate As Date, ByVal anthro As DataTable, ByVal bwCompareDate As Date, ByVal bw As DataTable) Implements IHIEDataDisplay.DisplayAnthroAndBloodwork

        'Initialize a variable to track if at least display one 'Anthro and Blood work' record
        Dim oneRecordDisplayed As Boolean = False

        'Disable the Panel Display screen during the update
        pnlDisplay.SuspendLayout()

        'Loading Blood Work record
        If Not bw Is Nothing Then
            Dim oneBWDisplayed As Boolean = False
            ' Only the date part of the row is compared, and the comparison is strict. For
            ' example, '2011-01-15T09:00:43-07:00' becomes 2011-01-15, which is not shown when
            ' bwCompareDate is 2011-01-15. The time of bwCompareDate is not stripped.
            For Each row As DataRow In bw.Rows

                'if the bloodwork date > compared date  display on the screen
                'Bloodwork date = '2011-01-15T09:00:43-07:00'
                'Convert to date and only retrieve the date only without time portion
                If row("BloodWorkDt").ToString().ToDateFromDTOWithoutOffset().Value.Date > bwCompareDate Then
                    Dim bwControl As New HIEBloodWork
                    ' Each control gets a fresh Guid on every display, so no two controls share an
                    ' ID.
                    bwControl.ID = Guid.NewGuid
                    bwControl.Dock = DockStyle.Top

                    ' The control is added and its handlers wired before DisplayData runs, so it
                    ' stays on the panel even when DisplayData returns False. That result only
                    ' decides the heading and the no-data state.
                    pnlDisplay.Controls.Add(bwControl)
                    AddHandler bwControl.DataAccepted, AddressOf OnBWAccepted
                    AddHandler bwControl.DataRejected, AddressOf OnBWRejected

                    'Track down if display at least once
                    If bwControl.DisplayData(row) = True Then
                        oneBWDisplayed = True
                    End If
                End If
            Next

            'If a bloodwork record has been display, create the BW label and add to the display screen
            If oneBWDisplayed Then
                Dim lbl As New Label
                lbl.Text = "Bloodwork"
                lbl.Dock = DockStyle.Top
                ' This is a bold copy of the form's own font, so headings follow the form's font
                ' family and size.
                lbl.Font = New Font(Font, FontStyle.Bold)

                ' Controls docked to the top are laid out from the last added to the first. This
                ' heading is added after its rows, so it sits above them. For the same reason,
                ' each later section sits above the earlier ones, and within a section later rows
                ' sit above earlier rows.
                pnlDisplay.Controls.Add(lbl)
            End If

            ' Bloodwork is the first section, so this assigns instead of combining with OrElse.
            oneRecordDisplayed = oneBWDisplayed
        End If


        'Loading Anthro record
        'Initialize a variable to track if at least display one 'Anthro' record
        If Not anthro Is Nothing Then
            Dim oneAnthroDisplayed As Boolean = False

            For Each row As DataRow In anthro.Rows

                If row("AnthroDt").ToString().ToDateFromDTOWithoutOffset().Value.Date > anthroCompareDate Then

                    'Create a Anthro control and initialize the control data
                    'by passing the data row from HIE
                    Dim anthroControl As New HIEAnthro
                    anthroControl.ID = Guid.NewGuid

                    'Set if Head2PiR field is show or not on the screen
                    anthroControl.ShowHead2PiR = _presenter.SysParamAnthroDisplayHeadCirc
                    anthroControl.Dock = DockStyle.Top

                    pnlDisplay.Controls.Add(anthroControl)

                    'Add handler for Anthro Accept and Reject
                    AddHandler anthroControl.DataAccepted, AddressOf OnAnthroAccepted
                    AddHandler anthroControl.DataRejected, AddressOf OnAnthroRejected

                    'Track down if display at least once
                    If anthroControl.DisplayData(row) = True Then
                        oneAnthroDisplayed = True
                    End If
                End If
            Next

            'If at least one anthro display
            If oneAnthroDisplayed Then
                Dim lbl As New Label
                lbl.Text = "Anthro"
                lbl.Dock = DockStyle.Top
                lbl.Font = New Font(Font, FontStyle.Bold)

                pnlDisplay.Controls.Add(lbl)
            End If

            'if one record has been displayed then mark the track variable for main processing
            oneRecordDisplayed = oneRecordDisplayed OrElse oneAnthroDisplayed
        End If


        'Loading BirthAnthro record
        If Not birthAnthro Is Nothing Then
            Dim oneBirthAnthroDisplayed As Boolean = False

            ' Birth anthro rows are not date-filtered. Every row gets a control, and DisplayData
            ' is called with the extra True argument.
            For Each row As DataRow In birthAnthro.Rows
                'Create a BirthAnthro control and initialize the control data
                'by passing the data row from HIE
                Dim anthroControl As New HIEAnthro
                anthroControl.ID = Guid.NewGuid

                'Set if Head2PiR field is show or not on the screen
                anthroControl.ShowHead2PiR = _presenter.SysParamAnthroDisplayHeadCirc
                anthroControl.Dock = DockStyle.Top

                pnlDisplay.Controls.Add(anthroControl)

                'Add handler for Anthro Accept and Reject
                AddHandler anthroControl.DataAccepted, AddressOf OnAnthroAccepted
                ' Birth and regular anthro controls share the same accept and reject handlers.
                AddHandler anthroControl.DataRejected, AddressOf OnAnthroRejected

                'Track down if display at least once
                If anthroControl.DisplayData(row, True) = True Then
                    oneBirthAnthroDisplayed = True
                End If
            Next

            'If at least one anthro display
            If oneBirthAnthroDisplayed Then
                Dim lbl As New Label
                lbl.Text = "Birth Anthro"
                lbl.Dock = DockStyle.Top
                lbl.Font = New Font(Font, FontStyle.Bold)

                pnlDisplay.Controls.Add(lbl)
            End If

            'if one record has been displayed then mark the track variable for main processing
            oneRecordDisplayed = oneRecordDisplayed OrElse oneBirthAnthroDisplayed
        End If

        'The count of panel display will be zero when there is no data displays
        'Therefore, to avoid complicating panel display, a label will display that will be no data to display
        If oneRecordDisplayed = False Then

            'Make all controls on the panel become invisible
            For Each Item As Control In pnlDisplay.Controls
                ' This loop also hides lblNoRecord, which lives in the same panel. It is made
                ' visible again right after, so these two steps must stay in this order.
                Item.Visible = False
            Next

            'Make visible the 'No Record' label display
            lblNoRecord.Visible = True

            ' With nothing shown, OK is disabled so FinalizeTempRecords cannot run. Cancel still
            ' closes the form.
            btnOK.Enabled = False
        End If

        'Enable the Panel Display screen after the update is completed
        pnlDisplay.ResumeLayout()

    End Sub

    Public Sub DisplayPregnancy(ByVal compareDate As Date, ByVal data As DataTable) Implements IHIEDataDisplay.DisplayPregnancy

        'Initialize a variable to track if at least display one record
        Dim oneRecordDisplayed As Boolean = False

        'Disable the Panel Display screen during the update
        pnlDisplay.SuspendLayout()

        ' oneRecordDisplayed is local to each Display method. If more than one Display method is
        ' called on this view, a later call with nothing to show hides the controls an earlier
        ' call added. Unlike DisplayAnthroAndBloodwork, data is not checked for Nothing here, so a
        ' Nothing table fails in the For Each. Rows are kept only while the expected delivery date
        ' is today or later, and compareDate does not take part.
        For Each row As DataRow In data.Rows

            'if the Pregnancy Expected delivery date >= Current systemdate  display on the screen
            If row("ExpectedDeliveryDate").ToString().ToDateFromDTOWithoutOffset().Value.Date >= Date.Now.Date Then
                'Create a HIE Pregnancy control and initialize the control data
                'by passing the data row from HIE
                Dim pregControl As New HIEPregnancy
                pregControl.ID = Guid.NewGuid
                pregControl.Dock = DockStyle.Top

                pnlDisplay.Controls.Add(pregControl)

                'Add handler for Pregnancy Accept and Reject
                AddHandler pregControl.DataAccepted, AddressOf OnPregnancyAccepted
                AddHandler pregControl.DataRejected, AddressOf OnPregnancyRejected

                'Check the date before display
                'HIE Pregnancy only returns one row so check if display once is ok
                If pregControl.DisplayData(row) = True Then
                    oneRecordDisplayed = True
                End If
            End If
        Next

        'The count of panel display will be zero when there is no data displays
        'Therefore, to avoid complicating panel display, a label will display that will be no data to display
        If oneRecordDisplayed = False Then

            'Make all controls on the panel become invisible
            For Each Item As Control In pnlDisplay.Controls
                Item.Visible = False
            Next

            'Make visible the 'No Record' label display
            lblNoRecord.Visible = True

            btnOK.Enabled = False
        End If

        'Enable the Panel Display screen after the update is completed
        pnlDisplay.ResumeLayout()
    End Sub

    Public Sub DisplayInterview(ByVal compareDate As Date, ByVal data As System.Data.DataTable) Implements IHIEDataDisplay.DisplayInterview

        'Initialize a variable to track if at least display one record
        Dim oneRecordDisplayed As Boolean = False

        'Disable the Panel Display screen during the update
        pnlDisplay.SuspendLayout()

        ' Rows are filtered on ImmunizationDt, using the date part only and strictly after
        ' compareDate.
        For Each row As DataRow In data.Rows
            
            'if the Interview date > comparing date(LastInterviewDt or CreatedDt)  display on the screen
            'Interview date = '2011-01-15T09:00:43-07:00'
            'Convert to date and only retrieve the date only without time portion
            If row("ImmunizationDt").ToString().ToDateFromDTOWithoutOffset().Value.Date > compareDate Then
                'Create a HIE Interview control and initialize the control data
                'by passing the data row from HIE
                Dim intrvwControl As New HIEInterview
                intrvwControl.Dock = DockStyle.Top
                intrvwControl.ID = Guid.NewGuid
                pnlDisplay.Controls.Add(intrvwControl)

                'Add handler for Interview Accept and Reject
                AddHandler intrvwControl.DataAccepted, AddressOf OnInterviewAccepted
                AddHandler intrvwControl.DataRejected, AddressOf OnInterviewRejected

                'Check the date before display
                'HIE Interview only returns one row so check if display once is ok
                If intrvwControl.DisplayData(row) = True Then
                    oneRecordDisplayed = True
                End If
            End If

        Next

        'The count of panel display will be zero when there is no data displays
        'Therefore, to avoid complicating panel display, a label will display that will be no data to display
        If oneRecordDisplayed = False Then
            'Make all controls on the panel become invisible
            For Each Item As Control In pnlDisplay.Controls
                Item.Visible = False
            Next

            'Make visible the 'No Record' label display
            lblNoRecord.Visible = True

            btnOK.Enabled = False
        End If

        pnlDisplay.ResumeLayout()
    End Sub

    Public Sub DisplayMedDoc(ByVal compareDate As Date, ByVal data As System.Data.DataTable) Implements IHIEDataDisplay.DisplayMedDoc


        'Initialize a variable to track if at least display one record
        Dim oneRecordDisplayed As Boolean = False

        'Disable the Panel Display screen during the update
        pnlDisplay.SuspendLayout()

        ' Every medical documentation row gets a control, and compareDate does not take part.
        For Each row As DataRow In data.Rows

            'No need to filter the record
            'For each record: HIE will create 1 UCI regardless of the existing WIC_ID

            'Create a HIE Medical Documentation control and initialize the control data
            'by passing the data row from HIE
            Dim MedDocCtl As New HIEMedDocumentation
            MedDocCtl.ID = Guid.NewGuid
            MedDocCtl.Dock = DockStyle.Top

            pnlDisplay.Controls.Add(MedDocCtl)

            'Add handler for Medical Documentation Accept and Reject
            AddHandler MedDocCtl.DataAccepted, AddressOf OnMedDocAccepted
            AddHandler MedDocCtl.DataRejected, AddressOf OnMedDocAccepted

            'Check the date before display
            'HIE Medical Documentation only returns one row so check if display once is ok
            If MedDocCtl.DisplayData(row) = True Then
                oneRecordDisplayed = True
            End If

        Next

        'The count of panel display will be zero when there is no data displays
        'Therefore, to avoid complicating panel display, a label will display that will be no data to display
        If oneRecordDisplayed = False Then
            'Make all controls on the panel become invisible
            For Each Item As Control In pnlDisplay.Controls
                Item.Visible = False
            Next

            'Make visible the 'No Record' label display
            lblNoRecord.Visible = True

            btnOK.Enabled = False
        End If

        pnlDisplay.ResumeLayout()
    End Sub

#End Region

#Region " Events Handler "

    ''' <summary>
    ''' Accept and reject both pass the event args to AddRemoveTempRecord. Which of the two happened
    ''' is not passed as a separate argument.
    ''' </summary>
    Private Sub OnPregnancyAccepted(ByVal sender As Object, ByVal eventArgs As TALMEBEX.Infrastructure.Control.HIEPregEventArgs)
        _presenter.AddRemoveTempRecord(eventArgs)
    End Sub

    Private Sub OnPregnancyRejected(ByVal sender As Object, ByVal eventArgs As TALMEBEX.Infrastructure.Control.HIEPregEventArgs)
        _presenter.AddRemoveTempRecord(eventArgs)
    End Sub

    Private Sub OnInterviewAccepted(ByVal sender As Object, ByVal eventArgs As TALMEBEX.Infrastructure.Control.HIEInterviewEventArgs)
        _presenter.AddRemoveTempRecord(eventArgs)
    End Sub

    Private Sub OnInterviewRejected(ByVal sender As Object, ByVal eventArgs As TALMEBEX.Infrastructure.Control.HIEInterviewEventArgs)
        _presenter.AddRemoveTempRecord(eventArgs)
    End Sub

    Private Sub OnAnthroAccepted(ByVal sender As Object, ByVal eventArgs As TALMEBEX.Infrastructure.Control.HIEAnthroEventArgs)
        _presenter.AddRemoveTempRecord(eventArgs)
    End Sub

    Private Sub OnAnthroRejected(ByVal sender As Object, ByVal eventArgs As TALMEBEX.Infrastructure.Control.HIEAnthroEventArgs)
        _presenter.AddRemoveTempRecord(eventArgs)
    End Sub

    Private Sub OnBWAccepted(ByVal sender As Object, ByVal eventArgs As TALMEBEX.Infrastructure.Control.HIEBloodEventArgs)
        _presenter.AddRemoveTempRecord(eventArgs)
    End Sub

    Private Sub OnBWRejected(ByVal sender As Object, ByVal eventArgs As TALMEBEX.Infrastructure.Control.HIEBloodEventArgs)
        _presenter.AddRemoveTempRecord(eventArgs)
    End Sub

    Private Sub OnMedDocAccepted(ByVal sender As Object, ByVal eventArgs As TALMEBEX.Infrastructure.Control.HIEMedDocEventArgs)
        _presenter.AddRemoveTempRecord(eventArgs)
    End Sub

    Private Sub OnMedDocRejected(ByVal sender As Object, ByVal eventArgs As TALMEBEX.Infrastructure.Control.HIEMedDocEventArgs)
        _presenter.AddRemoveTempRecord(eventArgs)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Accepted records are saved only here. Closing through Cancel or any other path skips
        ' FinalizeTempRecords. FinalizeTempRecords runs before Close, while the form is still
        ' open.
        _presenter.FinalizeTempRecords()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes without finalizing, so records accepted or rejected on this screen are not
        ' saved.
        Me.Close()
    End Sub

#End Region

End Class
