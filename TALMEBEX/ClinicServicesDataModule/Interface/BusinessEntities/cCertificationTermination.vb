Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The ending of a certification before its end date, with its reason.
    ''' </summary>
    Public Class cCertificationTermination
        Inherits BusinessEntityBase

        Private _terminationDt As DateTimeOffset
        Private _certTermReasonCd As String

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property TerminationDt() As DateTimeOffset
            Get
                Return _terminationDt
            End Get
            Set(ByVal value As DateTimeOffset)
                _terminationDt = value
            End Set
        End Property

        Public Property CertTermReasonCd() As String
            Get
                Return _certTermReasonCd
            End Get
            Set(ByVal value As String)
                _certTermReasonCd = value
            End Set
        End Property

        ''' <summary>
        ''' The termination reason as loaded (OriginalValues); the current reason when the
        ''' original values were not taken.
        ''' </summary>
        Public ReadOnly Property OriginalCertTermReasonCd() As String
            Get
                If OriginalValues.ContainsKey("CertTermReasonCd") Then
                    Return CStr(OriginalValues("CertTermReasonCd"))
                End If
                Return _certTermReasonCd
            End Get
        End Property

    End Class

End Namespace
