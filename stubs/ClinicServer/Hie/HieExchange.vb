' Stand-in for the health information exchange (HIE): the outside service that hands the clinic
' the health records other providers hold for a participant (measurements, blood work,
' pregnancies, immunizations, prescriptions). It reads them from the tab-separated files in
' data/hie/ (described in data/hie/README.md) and gives them in the form the HIE screen takes.

Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.Infrastructure.Control

Namespace Hie

    ''' <summary>
    ''' The records of the exchange, one file per kind of record, each row keyed by participant ID.
    ''' </summary>
    Public Class HieExchange

        Private ReadOnly _dataFolder As String

        ''' <summary>
        ''' The exchange over the data/hie folder beside this assembly where it was built (its code
        ''' base, not the shadow copy a test runner loads).
        ''' </summary>
        Public Sub New()
            Me.New(Path.Combine(Path.GetDirectoryName(New Uri(GetType(HieExchange).Assembly.CodeBase).LocalPath), "data", "hie"))
        End Sub

        Public Sub New(ByVal dataFolder As String)
            If Not Directory.Exists(dataFolder) Then
                Throw New DirectoryNotFoundException("The HIE data folder " & dataFolder & " does not exist.")
            End If
            _dataFolder = dataFolder
        End Sub

        ''' <summary>
        ''' The participant's records of one kind, ready for the HIE screen, with no date that they
        ''' must be shown after (the screen then shows them all).
        ''' </summary>
        Public Function GetRecords(ByVal participantId As Guid, ByVal hieType As EnumHIETypes) As HieRecords
            Dim since As Date = Nothing
            Select Case hieType
                Case EnumHIETypes.HealthInformationExchange_BWANTHRO_PART, EnumHIETypes.HealthInformationExchange_BWANTHRO_HPART
                    Dim anthro As DataTable = Read("anthro.tsv", participantId, AnthroColumns)
                    Dim birth As DataTable = anthro.Clone()
                    Dim later As DataTable = anthro.Clone()
                    For Each row As DataRow In anthro.Rows
                        Dim target As DataTable = If(IsYes(row("BirthMeasure")), birth, later)
                        target.ImportRow(row)
                    Next
                    birth.Columns.Remove("BirthMeasure")
                    later.Columns.Remove("BirthMeasure")
                    birth.TableName = "BirthAnthro"
                    later.TableName = "Anthro"
                    Dim blood As DataTable = Read("bloodwork.tsv", participantId, BloodWorkColumns)
                    Return New HieRecords(hieType, Tuple.Create(birth, later, blood), Tuple.Create(since, since))
                Case EnumHIETypes.HealthInformationExchange_PROGNANCY
                    Return New HieRecords(hieType, Read("pregnancy.tsv", participantId, PregnancyColumns), since)
                Case EnumHIETypes.HealthInformationExchange_INTPARENT
                    Return New HieRecords(hieType, Read("interview-infant.tsv", participantId, InterviewColumns), since)
                Case EnumHIETypes.HealthInformationExchange_INTCHILD
                    Return New HieRecords(hieType, Read("interview-child.tsv", participantId, InterviewColumns), since)
                Case EnumHIETypes.HealthInformationExchange_RX
                    Return New HieRecords(hieType, Read("prescription.tsv", participantId, PrescriptionColumns), since)
                Case Else
                    Throw New ArgumentOutOfRangeException("hieType", hieType, "The exchange has no records of this kind.")
            End Select
        End Function

#Region " Files "

        Private Shared ReadOnly AnthroColumns As KeyValuePair(Of String, Type)() = {
            Column("BirthMeasure", GetType(String)),
            Column(HIEColumns.AnthroDt, GetType(String)),
            Column(HIEColumns.WeightLBS, GetType(Decimal)),
            Column(HIEColumns.HeightInches, GetType(Decimal)),
            Column(HIEColumns.HeadCircumferenceInches, GetType(Decimal)),
            Column(HIEColumns.ProviderNm, GetType(String))}

        Private Shared ReadOnly BloodWorkColumns As KeyValuePair(Of String, Type)() = {
            Column(HIEColumns.BloodWorkDt, GetType(String)),
            Column(HIEColumns.Hemoglobin, GetType(Decimal)),
            Column(HIEColumns.Hematocrit, GetType(Decimal)),
            Column(HIEColumns.LeadLevel, GetType(Decimal)),
            Column(HIEColumns.ProviderNm, GetType(String))}

        Private Shared ReadOnly PregnancyColumns As KeyValuePair(Of String, Type)() = {
            Column(HIEColumns.ExpectedDeliveryDate, GetType(String)),
            Column(HIEColumns.CollectedDt, GetType(String)),
            Column(HIEColumns.ProviderNm, GetType(String))}

        Private Shared ReadOnly InterviewColumns As KeyValuePair(Of String, Type)() = {
            Column(HIEColumns.ImmunizationDt, GetType(String)),
            Column(HIEColumns.DTaPNr, GetType(Integer)),
            Column(HIEColumns.ProviderNm, GetType(String))}

        Private Shared ReadOnly PrescriptionColumns As KeyValuePair(Of String, Type)() = {
            Column(HIEColumns.PrescriptionDt, GetType(String)),
            Column(HIEColumns.RxExpirationDt, GetType(String)),
            Column(HIEColumns.ApprovedByNm, GetType(String)),
            Column(HIEColumns.PrescribingAuthorityNm, GetType(String)),
            Column(HIEColumns.MedicalDiagnosis, GetType(String)),
            Column(HIEColumns.AdditionalDetails, GetType(String)),
            Column(HIEColumns.ProviderNm, GetType(String))}

        Private Shared Function Column(ByVal name As String, ByVal type As Type) As KeyValuePair(Of String, Type)
            Return New KeyValuePair(Of String, Type)(name, type)
        End Function

        ''' <summary>
        ''' The rows of a file for one participant, in the file's order, as a table with the given
        ''' columns. Dates are given as text with their offset; an empty cell is DBNull.
        ''' </summary>
        Private Function Read(ByVal fileName As String, ByVal participantId As Guid, ByVal columns As KeyValuePair(Of String, Type)()) As DataTable
            Dim table As New DataTable(Path.GetFileNameWithoutExtension(fileName))
            For Each item As KeyValuePair(Of String, Type) In columns
                table.Columns.Add(item.Key, item.Value)
            Next
            Dim lines As String() = File.ReadAllLines(Path.Combine(_dataFolder, fileName)).Where(Function(line) line.Trim().Length > 0 AndAlso Not line.StartsWith("#", StringComparison.Ordinal)).ToArray()
            If lines.Length = 0 Then
                Return table
            End If
            Dim header As String() = lines(0).Split(ControlChars.Tab)
            Dim idIndex As Integer = Array.IndexOf(header, "ParticipantID")
            If idIndex < 0 Then
                Throw New InvalidDataException(fileName & " has no ParticipantID column.")
            End If
            For Each line As String In lines.Skip(1)
                Dim cells As String() = line.Split(ControlChars.Tab)
                If Guid.Parse(cells(idIndex).Trim()) <> participantId Then
                    Continue For
                End If
                Dim row As DataRow = table.NewRow()
                For Each item As KeyValuePair(Of String, Type) In columns
                    Dim index As Integer = Array.IndexOf(header, item.Key)
                    If index < 0 Then
                        Throw New InvalidDataException(fileName & " has no " & item.Key & " column.")
                    End If
                    Dim cell As String = If(index < cells.Length, cells(index).Trim(), String.Empty)
                    row(item.Key) = CellValue(cell, item.Key, item.Value)
                Next
                table.Rows.Add(row)
            Next
            Return table
        End Function

        Private Shared Function CellValue(ByVal cell As String, ByVal name As String, ByVal type As Type) As Object
            If cell.Length = 0 OrElse cell = "-" Then
                Return DBNull.Value
            End If
            If type Is GetType(Decimal) Then
                Return Decimal.Parse(cell, NumberStyles.Number, CultureInfo.InvariantCulture)
            End If
            If type Is GetType(Integer) Then
                Return Integer.Parse(cell, NumberStyles.Integer, CultureInfo.InvariantCulture)
            End If
            If name.EndsWith("Dt", StringComparison.Ordinal) OrElse name.EndsWith("Date", StringComparison.Ordinal) Then
                Return DateText(cell)
            End If
            Return cell
        End Function

        Private Shared ReadOnly RelativeDate As New Regex("^today(?<days>[+-]\d+)?(\s+(?<time>\d{1,2}:\d{2}))?$", RegexOptions.IgnoreCase)

        ''' <summary>
        ''' A date of the files: as written when it is a date with offset
        ''' ('2026-03-05T10:30:00-08:00'), or 'today-45 09:30' (45 days before the day the file is
        ''' read, at 09:30 local time), so the records keep their age whenever they are read.
        ''' </summary>
        Private Shared Function DateText(ByVal cell As String) As String
            Dim match As Match = RelativeDate.Match(cell)
            If Not match.Success Then
                Dim written As DateTimeOffset = DateTimeOffset.Parse(cell, CultureInfo.InvariantCulture, DateTimeStyles.AssumeLocal)
                Return written.ToString("yyyy-MM-ddTHH:mm:sszzz", CultureInfo.InvariantCulture)
            End If
            Dim day As Date = Date.Today
            If match.Groups("days").Success Then
                day = day.AddDays(Integer.Parse(match.Groups("days").Value, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture))
            End If
            If match.Groups("time").Success Then
                day = day.Add(TimeSpan.Parse(match.Groups("time").Value, CultureInfo.InvariantCulture))
            End If
            Return New DateTimeOffset(day).ToString("yyyy-MM-ddTHH:mm:sszzz", CultureInfo.InvariantCulture)
        End Function

        Private Shared Function IsYes(ByVal value As Object) As Boolean
            Dim text As String = If(TypeOf value Is DBNull OrElse value Is Nothing, String.Empty, value.ToString().Trim())
            Return text.Equals("Y", StringComparison.OrdinalIgnoreCase) OrElse text.Equals("YES", StringComparison.OrdinalIgnoreCase)
        End Function

#End Region

    End Class

    ''' <summary>
    ''' What the HIE screen reads from the root work item for one kind of record: HIEType (the
    ''' kind, as a Byte), HIEData and HIEDate. For anthropometric and blood work records HIEData
    ''' is a Tuple of the birth measures, the later measures and the blood work tables, and
    ''' HIEDate a Tuple of the two dates they are shown after; for the other kinds HIEData is one
    ''' table and HIEDate one Date.
    ''' </summary>
    Public Class HieRecords

        Private ReadOnly _hieType As EnumHIETypes
        Private ReadOnly _data As Object
        Private ReadOnly _date As Object

        Friend Sub New(ByVal hieType As EnumHIETypes, ByVal data As Object, ByVal compareDate As Object)
            _hieType = hieType
            _data = data
            _date = compareDate
        End Sub

        Public ReadOnly Property HIEType() As Byte
            Get
                Return CByte(_hieType)
            End Get
        End Property

        ''' <summary>
        ''' Puts the records into the (root) work item's items under HIEType, HIEData and HIEDate,
        ''' in place of any earlier ones. For prescriptions the screen writes the prescription taken
        ''' into the participant's medical documentation record: give that record as rxForMedDoc,
        ''' and it goes under RxForMedDoc.
        ''' </summary>
        Public Sub PutInto(ByVal items As ManagedObjectCollection(Of Object), Optional ByVal rxForMedDoc As Object = Nothing)
            If _hieType = EnumHIETypes.HealthInformationExchange_RX AndAlso rxForMedDoc Is Nothing Then
                Throw New ArgumentNullException("rxForMedDoc", "Prescriptions need the medical documentation record they are taken into.")
            End If
            Replace(items, "HIEType", HIEType)
            Replace(items, "HIEData", _data)
            Replace(items, "HIEDate", _date)
            If rxForMedDoc IsNot Nothing Then
                Replace(items, "RxForMedDoc", rxForMedDoc)
            End If
        End Sub

        ''' <summary>
        ''' Puts the value under the key, in place of what is there.
        ''' </summary>
        Private Shared Sub Replace(ByVal items As ManagedObjectCollection(Of Object), ByVal key As String, ByVal value As Object)
            If items.Contains(key) Then
                items.Remove(items(key))
            End If
            items.Add(value, key)
        End Sub

    End Class

End Namespace
