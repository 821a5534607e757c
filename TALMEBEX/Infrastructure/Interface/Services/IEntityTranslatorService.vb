Namespace Infrastructure.Interface.Services

    ''' <summary>
    ''' Translates one kind of object into another, for example a back-end data object into the
    ''' business entity the screens use.
    ''' </summary>
    Public Interface IEntityTranslator
        Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean
        Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object
    End Interface

    ''' <summary>
    ''' Keeps the registered translators and hands each translation to the one that can do it.
    ''' </summary>
    Public Interface IEntityTranslatorService
        Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator)
        Function Translate(Of TTarget)(ByVal source As Object) As TTarget
    End Interface

End Namespace
