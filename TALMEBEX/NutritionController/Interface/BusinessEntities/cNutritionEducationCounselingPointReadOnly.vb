Namespace NutritionController.Interface.BusinessEntities

    ''' <summary>
    ''' A counseling point; a completed nutrition education records its ID.
    ''' </summary>
    Public Class cNutritionEducationCounselingPointReadOnly

        ''' <summary>
        ''' Both values are set only by the Friend constructor, so only code in this assembly
        ''' creates counseling points, and nothing changes them afterwards.
        ''' </summary>
        Private ReadOnly _id As Guid
        Private ReadOnly _name As String

        Friend Sub New(ByVal id As Guid, ByVal name As String)
            _id = id
            _name = name
        End Sub

        Public ReadOnly Property ID() As Guid
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

    End Class

End Namespace
