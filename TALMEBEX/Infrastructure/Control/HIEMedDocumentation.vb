Namespace Infrastructure.Control

    ''' <summary>
    ''' An HIE prescription for the medical documentation: when it was written and expires, who
    ''' approved it, the prescribing authority, the diagnosis and further details. A row is a
    ''' record when it has an expiration date.
    ''' </summary>
    Public Class HIEMedDocumentation
        Inherits HIERecordControl(Of HIEMedDocEventArgs)

        Private _expires As DateTimeOffset?
        Private _approvedBy As String
        Private _authority As String
        Private _diagnosis As String
        Private _details As String

        Public Sub New()
            MyBase.New()
            Me.Height = 64
        End Sub

        Protected Overrides Function ReadRow(ByVal row As DataRow) As Boolean
            _expires = DateOf(row, HIEColumns.RxExpirationDt)
            _approvedBy = TextOf(row, HIEColumns.ApprovedByNm)
            _authority = TextOf(row, HIEColumns.PrescribingAuthorityNm)
            _diagnosis = TextOf(row, HIEColumns.MedicalDiagnosis)
            _details = TextOf(row, HIEColumns.AdditionalDetails)
            AddField("Prescribed", Shown(DateOf(row, HIEColumns.PrescriptionDt)))
            AddField("Expires", Shown(_expires))
            AddField("Approved by", _approvedBy)
            AddField("Prescribing authority", _authority)
            AddField("Diagnosis", _diagnosis)
            AddField("Details", _details)
            Return _expires.HasValue
        End Function

        Protected Overrides Function CreateArgs(ByVal action As EnumHIEValidationAction) As HIEMedDocEventArgs
            Return New HIEMedDocEventArgs(ID, action, _expires, _approvedBy, _authority, _diagnosis, _details)
        End Function

    End Class

End Namespace
