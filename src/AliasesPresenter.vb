' Backs a view for editing the aliases of the data module's current family member. New aliases are
' bound to that member's ID and stamped with the logged-in staff name, which OnViewReady caches,
' so OnViewReady must run before CreateAlias. Validate checks one alias with Enterprise Library
' validation, and ValidateAll scans the member's alias list for blank names. Both show only the
' first failure in the view's status bar, using templates from the error message service. The
' presenter also asks yes/no delete questions and closes and disposes the view and itself.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library.UI

Imports Microsoft.Practices.CompositeUI.WinForms
Imports Microsoft.Practices.ObjectBuilder
Imports Microsoft.Practices.CompositeUI

Imports TALMEBEX.ClinicServicesDataModule.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.LoginController.Interface
Imports TALMEBEX.ErrorMessageController.Interface
Imports TALMEBEX.CodeController.Interface
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Public Class AliasesPresenter
    Inherits TALMEBEX.Infrastructure.Interface.Presenter(Of IAliases)
    Private _strErrorMsg As New Text.StringBuilder
    Dim _errorService As ErrorMessageController.Interface.Services.IErrorMessageService
    Dim _datamodule As TALMEBEX.ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService

    Private _codeService As TALMEBEX.CodeController.Interface.Services.ICodeService

    Private _currentStaffName As String
#Region "Private Fields"
    Private _viewlevel As Boolean = False 'Used to determine if the user has access to view restricted data
    Private _myWorkSpace As WindowWorkspace
#End Region
    ''' <summary>
    ''' Overrides the OnViewReady.
    ''' This method is an overridable.
    ''' </summary>        
    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()


        ' CType throws InvalidCastException if the "ModalWindows" workspace is not a
        ' WindowWorkspace.
        _myWorkSpace = CType(WorkItem.Workspaces("ModalWindows"), WindowWorkspace)
        'Set up local variables
        If WorkItem.State(CStr(True)) IsNot Nothing Then
            ' The state entry is keyed by the string "True"; when it is absent, ViewLevel keeps
            ' its False default.
            ViewLevel = CBool(WorkItem.State(CStr(True)))
        End If

        'Get logon user info
        GatherLoginUserInfo()
    End Sub
    Private Sub GatherLoginUserInfo()
        ' The login service is resolved from the work item at this point rather than injected
        ' through the constructor.
        Dim lService As LoginController.Interface.Services.ILoginService = WorkItem.Services.Get(Of LoginController.Interface.Services.ILoginService)()

        ' The staff ID of the logged-in user is turned into a display name and kept for stamping
        ' new aliases.
        _currentStaffName = lService.GetUserName(lService.GetStfpID())

    End Sub
    ''' <summary>
    ''' ObjectBuilder supplies both services through the ServiceDependency attributes when the
    ''' presenter is built.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal dataModule As TALMEBEX.ClinicServicesDataModule.Interface.Services.IClinicServicesDataModuleService, <ServiceDependency()> ByVal codeService As TALMEBEX.CodeController.Interface.Services.ICodeService)
        _datamodule = dataModule
        _codeService = codeService
    End Sub
#Region "Properties"
    Friend ReadOnly Property MyWorkSpace() As WindowWorkspace
        Get
            Return _myWorkSpace
        End Get
    End Property

    Public Property ViewLevel() As Boolean
        Get
            Return _viewlevel
        End Get
        Set(ByVal Value As Boolean)
            _viewlevel = Value
        End Set
    End Property

    Public ReadOnly Property Data() As cBenefitFamily
        Get
            Return _datamodule.BenefitFamily
        End Get
    End Property
    Public ReadOnly Property FamilyMember() As cFamilyMember
        Get
            Return _datamodule.CurrentFamilyMember
        End Get
    End Property
    Public ReadOnly Property EndorserLabel() As String
        Get
            Return _datamodule.HeadOfHouseholdLabel
        End Get
    End Property
#End Region
    Public Function CreateAlias() As cFMAlias
        ' FamilyMember must be set in the data module, or reading its ID throws.
        Dim newAlias As New cFMAlias(True, FamilyMember.ID)
        ' This is Nothing if OnViewReady has not yet run GatherLoginUserInfo.
        newAlias.ModifiedUserName = _currentStaffName
        Return newAlias
    End Function

    ''Validate 
    ''-----------------------------------------------
    Public Function Validate(ByVal item As cFMAlias) As Boolean
        If item IsNot Nothing Then
            ' Runs the validators declared for cFMAlias and collects every failure.
            Dim oValidationResults As ValidationResults = Validation.Validate(item)

            Dim oErrorService As ErrorMessageController.Interface.Services.IErrorMessageService
            oErrorService = WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)()

            Dim oErrorMessage As ErrorMessageController.Interface.BusinessEntities.cErrorMessage
            For Each iResult As WICValidationResult In oValidationResults
                ' Each result's Message is read as a numeric error code, so a non-numeric message
                ' makes Convert.ToInt32 throw. Each result is also cast to WICValidationResult to
                ' reach its Parameters.
                oErrorMessage = oErrorService.GetErrorMessage(Convert.ToInt32(iResult.Message))
                ' The result's Parameters fill the placeholders in the message template before it
                ' is shown.
                oErrorMessage.PublicErrorDc = String.Format(oErrorMessage.PublicErrorDc, iResult.Parameters)
                Me.View.SetStatusBarError(oErrorMessage.PublicErrorCd.ToString & " " & oErrorMessage.PublicErrorDc)
                Exit For
            Next
            ' Validity comes from the results themselves, so it is False whenever any result
            ' exists, even though only one is displayed. A Nothing item skips validation and
            ' counts as valid.
            Return oValidationResults.IsValid
        End If
        Return True

    End Function

    ''Validate 
    ''-----------------------------------------------
    Public Function ValidateAll() As Boolean
        Dim oErrorService As ErrorMessageController.Interface.Services.IErrorMessageService
        oErrorService = WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)()

        Dim oErrorMessage As ErrorMessageController.Interface.BusinessEntities.cErrorMessage
        'Validate the List.
        Dim isvalid As Boolean = True
        Dim isError As Boolean
        ' Stops at the first alias with a blank first or last name, so only one error is shown. An
        ' empty alias list returns True.
        For Each item As cFMAlias In FamilyMember.cFMAliasList

            If String.IsNullOrEmpty(item.FirstName) Then
                'error message required
                oErrorMessage = oErrorService.GetErrorMessage(9001)
                ' Message 9001 is a template whose placeholder takes the field label, here "First
                ' Name".
                oErrorMessage.PublicErrorDc = String.Format(oErrorMessage.PublicErrorDc, "First Name")
                Me.View.SetStatusBarError(oErrorMessage.PublicErrorCd.ToString & " " & oErrorMessage.PublicErrorDc)
                isvalid = False
                isError = True
                Exit For
            End If

            ' Last name is checked only after first name passes. An alias with both names blank
            ' therefore reports "First Name" and stops the loop.
            If String.IsNullOrEmpty(item.LastName) AndAlso Not isError Then
                'error message required
                oErrorMessage = oErrorService.GetErrorMessage(9001)
                oErrorMessage.PublicErrorDc = String.Format(oErrorMessage.PublicErrorDc, "Last Name")
                Me.View.SetStatusBarError(oErrorMessage.PublicErrorCd.ToString & " " & oErrorMessage.PublicErrorDc)
                isvalid = False
                Exit For
            End If
        Next

        Return isvalid
    End Function

    Public Function GetDeleteConfirmation(ByVal type As String) As Boolean
        'Get error service
        Dim eController As ErrorMessageController.Interface.Services.IErrorMessageService _
            = WorkItem.Services.Get(Of ErrorMessageController.Interface.Services.IErrorMessageService)(True)

        Dim eMsg As ErrorMessageController.Interface.BusinessEntities.cErrorMessage
        eMsg = eController.GetErrorMessage(9040)
        ' The caller's type text fills the placeholder of message 9040.
        eMsg.PublicErrorDc = String.Format(eMsg.PublicErrorDc, type)

        ' Returns True only when the user picks Yes; choosing No returns False.
        Return Windows.Forms.MessageBox.Show(eMsg.PublicErrorDc, "Delete Confirmation", Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question).Equals(Windows.Forms.DialogResult.Yes)


    End Function
    ''' <summary>
    ''' The view is closed before it is disposed, and the presenter is disposed last, so it must not
    ''' be used after this call.
    ''' </summary>
    Public Sub OnCloseView()
        Me.CloseView()

        'Dispose OF THE VIEW
        If (TypeOf Me.View Is IDisposable) Then
            CType(Me.View, IDisposable).Dispose()
        End If
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' The Boolean carried by the event args is ignored, and every call closes and disposes the
    ''' view.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        OnCloseView()
    End Sub
End Class
