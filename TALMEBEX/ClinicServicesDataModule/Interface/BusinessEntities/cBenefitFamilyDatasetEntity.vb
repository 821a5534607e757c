Imports System.Reflection
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' What the data module loads and saves for a family: the family (first of cBenefitFamilyList),
    ''' its appointments and the standard food issuance items its issuances refer to.
    ''' </summary>
    Public Class cBenefitFamilyDatasetEntity
        Inherits BusinessEntityBase

        Private _cBenefitFamilyList As New ClientList(Of cBenefitFamily)
        Private _cAppointmentList As New ClientList(Of cAppointment)
        Private _cAppointmentDeletedList As New ClientList(Of cAppointment)
        Private _cSFIFoodItemList As New ClientList(Of cSFIFoodItem)

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Property cBenefitFamilyList() As ClientList(Of cBenefitFamily)
            Get
                Return _cBenefitFamilyList
            End Get
            Set(ByVal value As ClientList(Of cBenefitFamily))
                _cBenefitFamilyList = If(value, New ClientList(Of cBenefitFamily))
            End Set
        End Property

        Public Property cAppointmentList() As ClientList(Of cAppointment)
            Get
                Return _cAppointmentList
            End Get
            Set(ByVal value As ClientList(Of cAppointment))
                _cAppointmentList = If(value, New ClientList(Of cAppointment))
            End Set
        End Property

        Public Property cAppointmentDeletedList() As ClientList(Of cAppointment)
            Get
                Return _cAppointmentDeletedList
            End Get
            Set(ByVal value As ClientList(Of cAppointment))
                _cAppointmentDeletedList = If(value, New ClientList(Of cAppointment))
            End Set
        End Property

        Public Property cSFIFoodItemList() As ClientList(Of cSFIFoodItem)
            Get
                Return _cSFIFoodItemList
            End Get
            Set(ByVal value As ClientList(Of cSFIFoodItem))
                _cSFIFoodItemList = If(value, New ClientList(Of cSFIFoodItem))
            End Set
        End Property

        ''' <summary>
        ''' The family: the first of cBenefitFamilyList, or Nothing.
        ''' </summary>
        Public ReadOnly Property BenefitFamily() As cBenefitFamily
            Get
                Return _cBenefitFamilyList.FirstOrDefault()
            End Get
        End Property

        ''' <summary>
        ''' Links the records of every family to their parents (see cBenefitFamily.LinkChildren).
        ''' </summary>
        Public Sub LinkChildren()
            For Each family As cBenefitFamily In _cBenefitFamilyList
                family.LinkChildren()
            Next
        End Sub

        ''' <summary>
        ''' Takes the current values of every record held here, down through every child list, as
        ''' their original values (BusinessEntityBase.AcceptOriginalValues): call it after loading
        ''' and after saving.
        ''' </summary>
        Public Sub AcceptOriginalValuesOfAll()
            AcceptOriginalValuesOf(Me)
        End Sub

        Private Shared Sub AcceptOriginalValuesOf(ByVal holder As Object)
            Dim entity As BusinessEntityBase = TryCast(holder, BusinessEntityBase)
            If entity IsNot Nothing Then
                entity.AcceptOriginalValues()
            End If
            For Each prop As PropertyInfo In holder.GetType().GetProperties(BindingFlags.Instance Or BindingFlags.Public)
                If Not prop.CanRead OrElse Not prop.CanWrite OrElse prop.GetIndexParameters().Length > 0 Then
                    Continue For
                End If
                If prop.PropertyType Is GetType(String) OrElse Not GetType(IEnumerable).IsAssignableFrom(prop.PropertyType) Then
                    Continue For
                End If
                Dim children As IEnumerable = TryCast(prop.GetValue(holder, Nothing), IEnumerable)
                If children Is Nothing Then
                    Continue For
                End If
                For Each child As Object In children
                    If TypeOf child Is BusinessEntityBase Then
                        AcceptOriginalValuesOf(child)
                    End If
                Next
            Next
        End Sub

    End Class

End Namespace
