Imports System.Globalization

Namespace Infrastructure.Control

    ''' <summary>
    ''' The columns of the HIE record tables that the HIE controls read (and the exchange fills).
    ''' Dates are text with an offset, as '2011-01-15T09:00:43-07:00'; measures are decimals.
    ''' </summary>
    Public NotInheritable Class HIEColumns
        ''' <summary>Who reported the record (any table).</summary>
        Public Const ProviderNm As String = "ProviderNm"
        Public Const AnthroDt As String = "AnthroDt"
        Public Const WeightLBS As String = "WeightLBS"
        Public Const HeightInches As String = "HeightInches"
        Public Const HeadCircumferenceInches As String = "HeadCircumferenceInches"
        Public Const BloodWorkDt As String = "BloodWorkDt"
        Public Const Hemoglobin As String = "Hemoglobin"
        Public Const Hematocrit As String = "Hematocrit"
        Public Const LeadLevel As String = "LeadLevel"
        Public Const ExpectedDeliveryDate As String = "ExpectedDeliveryDate"
        Public Const CollectedDt As String = "CollectedDt"
        Public Const ImmunizationDt As String = "ImmunizationDt"
        Public Const DTaPNr As String = "DTaPNr"
        Public Const PrescriptionDt As String = "PrescriptionDt"
        Public Const RxExpirationDt As String = "RxExpirationDt"
        Public Const ApprovedByNm As String = "ApprovedByNm"
        Public Const PrescribingAuthorityNm As String = "PrescribingAuthorityNm"
        Public Const MedicalDiagnosis As String = "MedicalDiagnosis"
        Public Const AdditionalDetails As String = "AdditionalDetails"

        Private Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' One HIE record on the HIE screen: its values on the left, Accept and Reject on the right.
    ''' Choosing Accept raises DataAccepted (action Add) and Reject raises DataRejected (action
    ''' Remove), each with the control's ID and the record's values, so the screen can take the
    ''' record or drop it again. DisplayData shows a row of an HIE table and tells whether it
    ''' holds anything to take; a row that does not leaves the control hidden.
    ''' </summary>
    Public MustInherit Class HIERecordControl(Of TArgs As HIEEventArgs)
        Inherits UserControl

        Public Event DataAccepted As EventHandler(Of TArgs)
        Public Event DataRejected As EventHandler(Of TArgs)

        Private _id As Guid
        Private ReadOnly _fields As FlowLayoutPanel
        Private WithEvents _accept As RadioButton
        Private WithEvents _reject As RadioButton

        Protected Sub New()
            MyBase.New()
            _fields = New FlowLayoutPanel
            _fields.Name = "pnlFields"
            _fields.Dock = DockStyle.Fill
            _fields.WrapContents = True
            _fields.Padding = New Padding(2)

            _accept = New RadioButton
            _accept.Name = "rdoAccept"
            _accept.Text = "Accept"
            _accept.AutoSize = True
            _reject = New RadioButton
            _reject.Name = "rdoReject"
            _reject.Text = "Reject"
            _reject.AutoSize = True

            Dim choice As New FlowLayoutPanel
            choice.Name = "pnlChoice"
            choice.Dock = DockStyle.Right
            choice.Width = 170
            choice.WrapContents = False
            choice.Controls.Add(_accept)
            choice.Controls.Add(_reject)

            Me.SuspendLayout()
            Me.Controls.Add(_fields)
            Me.Controls.Add(choice)
            Me.BorderStyle = BorderStyle.FixedSingle
            Me.Height = 48
            Me.ResumeLayout(False)
        End Sub

        ''' <summary>
        ''' The ID the accept and reject events carry, by which the screen keeps the record.
        ''' </summary>
        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                _id = value
            End Set
        End Property

        ''' <summary>
        ''' Shows the record of an HIE table row with neither Accept nor Reject chosen. Returns
        ''' whether the row holds a record to take; if not, the control stays hidden.
        ''' </summary>
        Public Function DisplayData(ByVal row As DataRow) As Boolean
            _fields.Controls.Clear()
            _accept.Checked = False
            _reject.Checked = False
            Dim shown As Boolean = row IsNot Nothing AndAlso ReadRow(row)
            Me.Visible = shown
            Return shown
        End Function

        ''' <summary>
        ''' Reads the row's values, shows them with AddField, and tells whether they make a record.
        ''' </summary>
        Protected MustOverride Function ReadRow(ByVal row As DataRow) As Boolean

        ''' <summary>
        ''' The event arguments for the record read last.
        ''' </summary>
        Protected MustOverride Function CreateArgs(ByVal action As EnumHIEValidationAction) As TArgs

        Protected Sub AddField(ByVal caption As String, ByVal value As String)
            Dim field As New Label
            field.AutoSize = True
            field.Margin = New Padding(3, 3, 12, 3)
            field.UseMnemonic = False
            field.Text = caption & ": " & If(String.IsNullOrEmpty(value), "-", value)
            _fields.Controls.Add(field)
        End Sub

        Private Sub AcceptChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _accept.CheckedChanged
            If _accept.Checked Then
                RaiseEvent DataAccepted(Me, CreateArgs(EnumHIEValidationAction.Add))
            End If
        End Sub

        Private Sub RejectChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _reject.CheckedChanged
            If _reject.Checked Then
                RaiseEvent DataRejected(Me, CreateArgs(EnumHIEValidationAction.Remove))
            End If
        End Sub

#Region " Reading a row "

        Protected Shared Function TextOf(ByVal row As DataRow, ByVal column As String) As String
            If Not row.Table.Columns.Contains(column) OrElse row.IsNull(column) Then
                Return Nothing
            End If
            Dim text As String = row(column).ToString().Trim()
            Return If(text.Length = 0, Nothing, text)
        End Function

        Protected Shared Function DecimalOf(ByVal row As DataRow, ByVal column As String) As Decimal?
            Dim text As String = TextOf(row, column)
            Dim result As Decimal
            If text IsNot Nothing AndAlso Decimal.TryParse(text, NumberStyles.Number, CultureInfo.InvariantCulture, result) Then
                Return result
            End If
            Return Nothing
        End Function

        Protected Shared Function IntegerOf(ByVal row As DataRow, ByVal column As String) As Integer?
            Dim text As String = TextOf(row, column)
            Dim result As Integer
            If text IsNot Nothing AndAlso Integer.TryParse(text, NumberStyles.Integer, CultureInfo.InvariantCulture, result) Then
                Return result
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' A date of the row with the offset it was written with (local when it has none).
        ''' </summary>
        Protected Shared Function DateOf(ByVal row As DataRow, ByVal column As String) As DateTimeOffset?
            If row.Table.Columns.Contains(column) AndAlso Not row.IsNull(column) Then
                Dim value As Object = row(column)
                If TypeOf value Is DateTimeOffset Then
                    Return CType(value, DateTimeOffset)
                End If
                If TypeOf value Is Date Then
                    Return New DateTimeOffset(CDate(value))
                End If
            End If
            Dim text As String = TextOf(row, column)
            Dim result As DateTimeOffset
            If text IsNot Nothing AndAlso DateTimeOffset.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.AssumeLocal, result) Then
                Return result
            End If
            Return Nothing
        End Function

        Protected Shared Function Shown(ByVal value As DateTimeOffset?) As String
            Return If(value.HasValue, value.Value.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture), Nothing)
        End Function

        Protected Shared Function Shown(ByVal value As Decimal?, ByVal unit As String) As String
            Return If(value.HasValue, value.Value.ToString("0.0#", CultureInfo.InvariantCulture) & " " & unit, Nothing)
        End Function

#End Region

    End Class

End Namespace
