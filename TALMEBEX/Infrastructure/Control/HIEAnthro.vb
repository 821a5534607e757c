Namespace Infrastructure.Control

    ''' <summary>
    ''' An HIE anthropometric record: date, weight, height and, when ShowHead2PiR, head
    ''' circumference. Shown as birth measures (DisplayData(row, True)), its events say so. A row
    ''' is a record when it has a date and a weight or a height.
    ''' </summary>
    Public Class HIEAnthro
        Inherits HIERecordControl(Of HIEAnthroEventArgs)

        Private _showHead2PiR As Boolean
        Private _birthMeasure As Boolean
        Private _collected As DateTimeOffset?
        Private _weight As Decimal?
        Private _height As Decimal?
        Private _head As Decimal?

        ''' <summary>
        ''' Whether the head circumference is shown, and so taken with the record.
        ''' </summary>
        Public Property ShowHead2PiR() As Boolean
            Get
                Return _showHead2PiR
            End Get
            Set(ByVal value As Boolean)
                _showHead2PiR = value
            End Set
        End Property

        ''' <summary>
        ''' Shows the row as birth measures (True) or as a later measurement.
        ''' </summary>
        Public Overloads Function DisplayData(ByVal row As DataRow, ByVal birthMeasure As Boolean) As Boolean
            _birthMeasure = birthMeasure
            Return DisplayData(row)
        End Function

        Protected Overrides Function ReadRow(ByVal row As DataRow) As Boolean
            _collected = DateOf(row, HIEColumns.AnthroDt)
            _weight = DecimalOf(row, HIEColumns.WeightLBS)
            _height = DecimalOf(row, HIEColumns.HeightInches)
            _head = If(_showHead2PiR, DecimalOf(row, HIEColumns.HeadCircumferenceInches), Nothing)
            AddField(If(_birthMeasure, "Birth date", "Date"), Shown(_collected))
            AddField("Weight", Shown(_weight, "lb"))
            AddField(If(_birthMeasure, "Length", "Height"), Shown(_height, "in"))
            If _showHead2PiR Then
                AddField("Head circumference", Shown(_head, "in"))
            End If
            AddField("Provider", TextOf(row, HIEColumns.ProviderNm))
            Return _collected.HasValue AndAlso (_weight.HasValue OrElse _height.HasValue)
        End Function

        Protected Overrides Function CreateArgs(ByVal action As EnumHIEValidationAction) As HIEAnthroEventArgs
            Return New HIEAnthroEventArgs(ID, action, _birthMeasure, _collected, _weight, _height, _head)
        End Function

    End Class

End Namespace
