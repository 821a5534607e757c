Namespace Services.ClinicServices.BusinessObjects

    ''' <summary>
    ''' A clinic as the back end knows it: its ID, its number within the local agency and its name.
    ''' </summary>
    Public Class ClinicEntity

        Private _id As Guid
        Private _clinicNr As String
        Private _name As String

        Public Property ID() As Guid
            Get
                Return _id
            End Get
            Set(ByVal value As Guid)
                _id = value
            End Set
        End Property

        Public Property ClinicNr() As String
            Get
                Return _clinicNr
            End Get
            Set(ByVal value As String)
                _clinicNr = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

    End Class

End Namespace
