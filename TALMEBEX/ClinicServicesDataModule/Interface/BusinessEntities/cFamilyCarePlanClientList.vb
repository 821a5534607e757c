Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The family's care plans. Converts to a List(Of cTask) (a new list of the same plans) where
    ''' a caller takes the plans as tasks.
    ''' </summary>
    Public Class cFamilyCarePlanClientList
        Inherits ClientList(Of cFamilyCarePlan)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal items As IEnumerable(Of cFamilyCarePlan))
            MyBase.New(items)
        End Sub

        Public Shared Widening Operator CType(ByVal list As cFamilyCarePlanClientList) As List(Of cTask)
            If list Is Nothing Then
                Return Nothing
            End If
            Return New List(Of cTask)(list)
        End Operator

    End Class

End Namespace
