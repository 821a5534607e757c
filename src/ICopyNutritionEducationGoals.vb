Public Interface ICopyNutritionEducationGoals
    ''' <summary>
    ''' The only member of this contract: the copy level, StateName.Individual or StateName.Family.
    ''' </summary>
    Property LevelType() As Integer
End Interface
