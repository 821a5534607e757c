Imports System.Reflection
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.PopUpModule
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services

Namespace Jobs.Wizard

    ''' <summary>
    ''' What a user does on the wizard's dialogs beyond typing and clicking buttons, and the run's
    ''' system parameters changed as an administrator would change them.
    ''' </summary>
    Friend NotInheritable Class WizardSteps

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Chooses the item whose value is value in the drop-down list, and leaves the list.
        ''' </summary>
        Public Shared Sub Pick(ByVal parent As Control, ByVal name As String, ByVal value As Object)
            Dim combo As ComboBox = Dialogs.Find(Of ComboBox)(parent, name)
            combo.Focus()
            combo.SelectedValue = value
            Dialogs.Raise(combo, "OnSelectionChangeCommitted", EventArgs.Empty)
            Dialogs.Raise(combo, "OnValidating", New System.ComponentModel.CancelEventArgs())
            Dialogs.Raise(combo, "OnValidated", EventArgs.Empty)
        End Sub

        Public Shared Sub Tick(ByVal parent As Control, ByVal name As String)
            Dim box As CheckBox = Dialogs.Find(Of CheckBox)(parent, name)
            Assert.True(box.Enabled, name & " is disabled.")
            box.Checked = Not box.Checked
        End Sub

        Public Shared Sub ClickRadio(ByVal parent As Control, ByVal name As String)
            Dim radio As RadioButton = Dialogs.Find(Of RadioButton)(parent, name)
            Assert.True(radio.Enabled AndAlso radio.Visible, name & " is not available.")
            radio.PerformClick()
        End Sub

        Public Shared Function IsEnabled(ByVal parent As Control, ByVal name As String) As Boolean
            Return Dialogs.Find(Of Control)(parent, name).Enabled
        End Function

        ''' <summary>
        ''' The wizard's first step: the new member's names and birth date typed and Make
        ''' Participant.
        ''' </summary>
        Public Shared Sub ExpectNewMember(ByVal firstName As String, ByVal lastName As String, ByVal birthDate As Date)
            Dialogs.Expect(Of NewMember)( _
                Sub(view)
                    Dialogs.TypeText(view, "txtFirstName", firstName)
                    Dialogs.TypeText(view, "txtLastName", lastName)
                    Dialogs.TypeText(view, "dtmBirthDate", birthDate.ToString("MM/dd/yyyy"))
                    Dialogs.Click(view, "btnMakeParticipant")
                End Sub)
        End Sub

        ''' <summary>
        ''' The dual participant search passed: the sex chosen, a search run, Next.
        ''' </summary>
        Public Shared Sub ExpectSearchAndNext(ByVal sex As String)
            Dialogs.Expect(Of DualParticipantSearch)( _
                Sub(view)
                    Pick(view, "cboSex", sex)
                    Dialogs.Click(view, "btnSearch")
                    Dialogs.Click(view, "btnNext")
                End Sub)
        End Sub

        ''' <summary>
        ''' The enrollment finished with the answers it requires of a regular application.
        ''' </summary>
        Public Shared Sub ExpectEnrollmentFinish()
            Dialogs.Expect(Of Enrollment)( _
                Sub(view)
                    Pick(view, "cboHispanic", "N")
                    Tick(view, "chkWhite")
                    Dialogs.Click(view, "btnFinish")
                End Sub)
        End Sub

        ''' <summary>
        ''' From now on the run's parameter name has the value given; the others stay as shipped.
        ''' </summary>
        Public Shared Sub SetParameter(ByVal run As ProgramRun, ByVal name As String, ByVal characterValue As String, ByVal integerValue As Integer?)
            Dim shipped As ISystemParameterService = run.Root.Services.Get(Of ISystemParameterService)(True)
            Dim value As cSystemParameter = CType(Activator.CreateInstance(GetType(cSystemParameter), BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, _
                New Object() {characterValue, integerValue, Nothing, Nothing}, Nothing), cSystemParameter)
            run.Root.Services.Add(Of ISystemParameterService)(New ChangedParameter(shipped, name, value))
        End Sub

        Private Class ChangedParameter
            Implements ISystemParameterService

            Private ReadOnly _shipped As ISystemParameterService
            Private ReadOnly _name As String
            Private ReadOnly _value As cSystemParameter

            Public Sub New(ByVal shipped As ISystemParameterService, ByVal name As String, ByVal value As cSystemParameter)
                _shipped = shipped
                _name = name
                _value = value
            End Sub

            Public Function GetSystemParameter(ByVal name As String) As cSystemParameter Implements ISystemParameterService.GetSystemParameter
                Return If(String.Equals(name, _name, StringComparison.OrdinalIgnoreCase), _value, _shipped.GetSystemParameter(name))
            End Function

        End Class

    End Class

    ''' <summary>
    ''' Another part of the application listening for the eligibility check, without acting on it.
    ''' </summary>
    Public Class EligibilityListener

        Private _heard As Integer

        Public ReadOnly Property Heard() As Integer
            Get
                Return _heard
            End Get
        End Property

        <EventSubscription("CheckIncomeEligibilityPopup", Thread:=ThreadOption.Publisher)> _
        Public Sub OnCheckIncomeEligibility(ByVal sender As Object, ByVal e As EventArgs)
            _heard += 1
        End Sub

    End Class

End Namespace
