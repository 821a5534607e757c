Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Namespace ClinicServicesDataModule.Interface.BusinessEntities

    ''' <summary>
    ''' The family: its members, income families and family care plans. LinkChildren links every
    ''' child record to its parent after loading or adding.
    ''' </summary>
    Partial Public Class cBenefitFamily
        Inherits BusinessEntityBase

        ''' <summary>
        ''' A plain integer. CurrentEndorserIncomeFamily matches income families on the endorser's
        ''' FFMemberID, not on this value.
        ''' </summary>
        Private _fFFamilyID As Integer
        Private _localAgencyId As Guid
        Private _cln_ID As Guid
        ''' <summary>
        ''' Endorser, AllParticipants and CurrentParticipants search only this list, in list order.
        ''' When several members qualify, the first one in the list becomes the endorser.
        ''' </summary>
        Private _cFamilyMemberList As New ClientList(Of cFamilyMember)
        ''' <summary>
        ''' Only LinkChildren reads this list, after the member list, so members held here are still
        ''' linked to the family. They are never searched for the endorser or for participants.
        ''' </summary>
        Private _cFamilyMemberDeletedList As New ClientList(Of cFamilyMember)
        ''' <summary>
        ''' CurrentEndorserIncomeFamily, GetIncomeFamily and HasEBTCards read only this list and
        ''' never the deleted one. Its order therefore decides which match wins when two income
        ''' families share a name.
        ''' </summary>
        Private _cIncomeFamilyList As New ClientList(Of cIncomeFamily)
        Private _cIncomeFamilyDeletedList As New ClientList(Of cIncomeFamily)
        ''' <summary>
        ''' Uses its own list type rather than ClientList, and none of the family's lookups read it.
        ''' </summary>
        Private _cFamilyCarePlanList As New cFamilyCarePlanClientList

        ''' <summary>
        ''' A record as loaded.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new family with a new ID, marked new.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean)
            ' Passes isNew straight to BusinessEntityBase. The parameterless constructor skips
            ' this call.
            MyBase.New(isNew)
        End Sub

        Public Property FFFamilyID() As Integer
            Get
                Return _fFFamilyID
            End Get
            Set(ByVal value As Integer)
                _fFFamilyID = value
            End Set
        End Property

        Public Property LocalAgencyId() As Guid
            Get
                Return _localAgencyId
            End Get
            Set(ByVal value As Guid)
                _localAgencyId = value
            End Set
        End Property

        Public Property Cln_ID() As Guid
            Get
                Return _cln_ID
            End Get
            Set(ByVal value As Guid)
                _cln_ID = value
            End Set
        End Property

        Public Property cFamilyMemberList() As ClientList(Of cFamilyMember)
            Get
                Return _cFamilyMemberList
            End Get
            Set(ByVal value As ClientList(Of cFamilyMember))
                ' Assigning Nothing stores a new empty list, so the lookups can walk it without a
                ' null check. Members in an assigned list are not linked to the family until
                ' LinkChildren or one of the participant properties runs.
                _cFamilyMemberList = If(value, New ClientList(Of cFamilyMember))
            End Set
        End Property

        Public Property cFamilyMemberDeletedList() As ClientList(Of cFamilyMember)
            Get
                Return _cFamilyMemberDeletedList
            End Get
            Set(ByVal value As ClientList(Of cFamilyMember))
                _cFamilyMemberDeletedList = If(value, New ClientList(Of cFamilyMember))
            End Set
        End Property

        Public Property cIncomeFamilyList() As ClientList(Of cIncomeFamily)
            Get
                Return _cIncomeFamilyList
            End Get
            Set(ByVal value As ClientList(Of cIncomeFamily))
                ' Same Nothing-to-empty rule. An assigned empty list makes HasEBTCards False and
                ' the income family lookups return Nothing.
                _cIncomeFamilyList = If(value, New ClientList(Of cIncomeFamily))
            End Set
        End Property

        Public Property cIncomeFamilyDeletedList() As ClientList(Of cIncomeFamily)
            Get
                Return _cIncomeFamilyDeletedList
            End Get
            Set(ByVal value As ClientList(Of cIncomeFamily))
                _cIncomeFamilyDeletedList = If(value, New ClientList(Of cIncomeFamily))
            End Set
        End Property

        Public Property cFamilyCarePlanList() As cFamilyCarePlanClientList
            Get
                Return _cFamilyCarePlanList
            End Get
            Set(ByVal value As cFamilyCarePlanClientList)
                ' Same Nothing-to-empty rule, with a new cFamilyCarePlanClientList.
                _cFamilyCarePlanList = If(value, New cFamilyCarePlanClientList)
            End Set
        End Property

    End Class

End Namespace
