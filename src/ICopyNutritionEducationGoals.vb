Public Interface ICopyNutritionEducationGoals
    ''' <summary>
    ''' The only member of this contract: val, a read-write integer.
    ''' </summary>
    Property val() As Integer
End Interface
