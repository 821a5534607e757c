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

    End Class

End Namespace
