Namespace Infrastructure.Interface.Services

    Public Class EntityTranslatorException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>
    ''' The translator service the program registers. A translator registered again (same type)
    ''' takes the place of the earlier one, so screens that register theirs each time they open do
    ''' not pile them up.
    ''' </summary>
    Public Class EntityTranslatorService
        Implements IEntityTranslatorService

        Private ReadOnly _translators As New List(Of IEntityTranslator)

        Public Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator) Implements IEntityTranslatorService.RegisterEntityTranslator
            _translators.RemoveAll(Function(t) t.GetType() Is translator.GetType())
            _translators.Add(translator)
        End Sub

        ''' <summary>
        ''' Nothing translates to Nothing. Throws when no registered translator can do it.
        ''' </summary>
        Public Function Translate(Of TTarget)(ByVal source As Object) As TTarget Implements IEntityTranslatorService.Translate
            If source Is Nothing Then
                Return Nothing
            End If
            Dim translator As IEntityTranslator = _translators.FirstOrDefault(Function(t) t.CanTranslate(GetType(TTarget), source.GetType()))
            If translator Is Nothing Then
                Throw New EntityTranslatorException("No translator from " & source.GetType().FullName & " to " & GetType(TTarget).FullName & " is registered.")
            End If
            Return CType(translator.Translate(Me, GetType(TTarget), source), TTarget)
        End Function

    End Class

    ''' <summary>
    ''' Base of a translator between a business entity and a back-end data object, both ways.
    ''' </summary>
    Public MustInherit Class EntityMapperTranslator(Of TBusinessEntity, TServiceEntity)
        Implements IEntityTranslator

        Public Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean Implements IEntityTranslator.CanTranslate
            Return (targetType Is GetType(TBusinessEntity) AndAlso sourceType Is GetType(TServiceEntity)) OrElse _
                   (targetType Is GetType(TServiceEntity) AndAlso sourceType Is GetType(TBusinessEntity))
        End Function

        Public Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object Implements IEntityTranslator.Translate
            If targetType Is GetType(TBusinessEntity) Then
                Return ServiceToBusiness(service, CType(source, TServiceEntity))
            End If
            Return BusinessToService(service, CType(source, TBusinessEntity))
        End Function

        Protected MustOverride Function BusinessToService(ByVal service As IEntityTranslatorService, ByVal value As TBusinessEntity) As TServiceEntity
        Protected MustOverride Function ServiceToBusiness(ByVal service As IEntityTranslatorService, ByVal value As TServiceEntity) As TBusinessEntity

    End Class

End Namespace
