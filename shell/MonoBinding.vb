Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports HarmonyLib

''' <summary>
''' Mono's Windows Forms data binding differs from the .NET Framework's in ways that the dialogs'
''' designer code relies on; the host corrects them once, before any dialog is built:
''' a Type given as a binding source's DataSource stands for a list of that type (and its list
''' members for lists of their items); a binding
''' source keeps its DataMember while it is being initialized (BeginInit to EndInit), until its
''' parent source is set; a currency manager whose list has items is on its first item before
''' the list's listeners see it; a binding source's AddNew makes the new item its current one; a
''' binding source whose list does not tell of changes to its items tells of a value written
''' into its current item through the item's properties (ListChanged, ItemChanged,
''' CurrentItemChanged); a binding hooks its control's change event by the name of the property
''' found, whatever case the binding gives it; a binding
''' does not write back the value it is putting into its control, and on validation writes back
''' only a value that its control changed; a modal form that closes does
''' not validate its controls (which would write each one back into its record); and a form
''' raises Shown once it has loaded, not when it is made visible.
''' </summary>
Friend NotInheritable Class MonoBinding

    Private Const Members As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
    Private Shared _applied As Boolean
    Private Shared ReadOnly _watches As New ConditionalWeakTable(Of BindingSource, CurrentItemWatch)

    Private Sub New()
    End Sub

    Public Shared Sub Apply()
        If _applied OrElse Type.GetType("Mono.Runtime") Is Nothing Then
            Return
        End If
        _applied = True
        Dim patcher As New Harmony("TALMEBEX.Shell.MonoBinding")
        patcher.Patch(GetType(ListBindingHelper).GetMethod("GetListItemProperties", New Type() {GetType(Object), GetType(PropertyDescriptor())}), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("TypeListsItsProperties")))
        patcher.Patch(GetType(ListBindingHelper).GetMethod("GetList", New Type() {GetType(Object), GetType(String)}), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("TypeMemberListsItsItemType")))
        patcher.Patch(GetType(BindingSource).GetMethod("ResetDataMemberIfInvalid", Members), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("KeepMemberWhileInitializing")))
        patcher.Patch(GetType(CurrencyManager).GetMethod("ListChangedHandler", Members), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("OnFirstItem")))
        patcher.Patch(GetType(BindingSource).GetMethod("AddNew"), _
                      postfix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("OnNewItem")))
        patcher.Patch(GetType(BindingSource).GetMethod("OnCurrentChanged", Members), _
                      postfix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("WatchCurrentItem")))
        patcher.Patch(GetType(Binding).GetMethod("SetControlValue", Members), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("EnterPush")), _
                      finalizer:=New HarmonyMethod(GetType(MonoBinding).GetMethod("LeavePush")))
        patcher.Patch(GetType(Binding).GetMethod("ControlPropertyChangedHandler", Members), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("NoPullWhilePushing")))
        patcher.Patch(GetType(Binding).GetMethod("GetPropertyChangedEvent", Members), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("ChangedEventOfTheProperty")))
        patcher.Patch(GetType(Binding).GetMethod("PullData", Members, Nothing, New Type() {GetType(Boolean)}, Nothing), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("PullOnlyModified")))
        patcher.Patch(GetType(Form).GetMethod("WmClose", Members), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("EnterClose")), _
                      finalizer:=New HarmonyMethod(GetType(MonoBinding).GetMethod("LeaveClose")))
        patcher.Patch(GetType(Form).GetMethod("ValidateChildren", Type.EmptyTypes), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("NoValidationOnModalClose")))
        patcher.Patch(GetType(Form).GetMethod("SetVisibleCore", Members), _
                      prefix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("NoShownBeforeLoad")))
        patcher.Patch(GetType(Form).GetMethod("OnLoadInternal", Members), _
                      postfix:=New HarmonyMethod(GetType(MonoBinding).GetMethod("ShownAfterLoad")))
    End Sub

    Public Shared Function TypeListsItsProperties(ByVal list As Object, ByVal listAccessors As PropertyDescriptor(), ByRef __result As PropertyDescriptorCollection) As Boolean
        Dim itemType As Type = TryCast(list, Type)
        If itemType Is Nothing OrElse (listAccessors IsNot Nothing AndAlso listAccessors.Length > 0) Then
            Return True
        End If
        __result = TypeDescriptor.GetProperties(itemType)
        Return False
    End Function

    ''' <summary>
    ''' The list a Type's member gives is a list of that member's items: the item type stands for it.
    ''' A member that the source's items do not have (yet, while a chain of sources initializes)
    ''' gives an empty list of objects.
    ''' </summary>
    Public Shared Function TypeMemberListsItsItemType(ByVal dataSource As Object, ByVal dataMember As String, ByRef __result As Object) As Boolean
        If dataSource Is Nothing OrElse String.IsNullOrEmpty(dataMember) Then
            Return True
        End If
        Dim member As PropertyDescriptor = ListBindingHelper.GetListItemProperties(dataSource).Find(dataMember, True)
        Dim sourceType As Type = TryCast(dataSource, Type)
        If member IsNot Nothing AndAlso sourceType Is Nothing Then
            Return True
        End If
        If member Is Nothing Then
            __result = GetType(Object)
            Return False
        End If
        Dim memberType As Type = member.PropertyType
        Dim itemList As Type = memberType.GetInterfaces().FirstOrDefault(Function(i) i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(IList(Of )))
        __result = If(itemList Is Nothing, memberType, itemList.GetGenericArguments()(0))
        Return False
    End Function

    Public Shared Function KeepMemberWhileInitializing(ByVal __instance As BindingSource) As Boolean
        Return CBool(GetType(BindingSource).GetField("is_initialized", Members).GetValue(__instance))
    End Function

    Public Shared Sub OnFirstItem(ByVal __instance As CurrencyManager)
        Dim position As FieldInfo = GetType(CurrencyManager).GetField("listposition", Members)
        If __instance.Count > 0 AndAlso CInt(position.GetValue(__instance)) < 0 Then
            position.SetValue(__instance, 0)
        End If
    End Sub

    ''' <summary>
    ''' The .NET Framework's binding source makes the item AddNew adds its current one.
    ''' </summary>
    Public Shared Sub OnNewItem(ByVal __instance As BindingSource, ByVal __result As Object)
        Dim index As Integer = __instance.IndexOf(__result)
        If index >= 0 Then
            __instance.Position = index
        End If
    End Sub

    ''' <summary>
    ''' The .NET Framework's binding source watches its current item's properties when its list
    ''' does not raise item changes, and raises ItemChanged and CurrentItemChanged for a value
    ''' written into it; the dialogs validate on the one and unlock fields on the other.
    ''' </summary>
    Public Shared Sub WatchCurrentItem(ByVal __instance As BindingSource)
        _watches.GetValue(__instance, Function(source) New CurrentItemWatch(source)).Follow()
    End Sub

    ''' <summary>
    ''' Listens to the value changes of a binding source's current item and raises ItemChanged at
    ''' the source's position and CurrentItemChanged for them; follows the source to its new
    ''' current item.
    ''' </summary>
    Private NotInheritable Class CurrentItemWatch

        Private ReadOnly _source As BindingSource
        Private _item As Object

        Public Sub New(ByVal source As BindingSource)
            _source = source
        End Sub

        Public Sub Follow()
            Dim raisesItemChanged As IRaiseItemChangedEvents = TryCast(_source.List, IRaiseItemChangedEvents)
            Dim current As Object = Nothing
            If _source.Position >= 0 AndAlso _source.Position < _source.Count AndAlso _
                    (raisesItemChanged Is Nothing OrElse Not raisesItemChanged.RaisesItemChangedEvents) Then
                current = _source.Current
            End If
            If current Is _item Then
                Return
            End If
            Hook(_item, False)
            _item = current
            Hook(_item, True)
        End Sub

        Private Sub Hook(ByVal item As Object, ByVal listen As Boolean)
            If item Is Nothing Then
                Return
            End If
            For Each prop As PropertyDescriptor In TypeDescriptor.GetProperties(item)
                If listen Then
                    prop.AddValueChanged(item, AddressOf ItemValueChanged)
                Else
                    prop.RemoveValueChanged(item, AddressOf ItemValueChanged)
                End If
            Next
        End Sub

        Private Sub ItemValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            If sender Is _item Then
                _source.ResetItem(_source.Position)
                GetType(BindingSource).GetMethod("OnCurrentItemChanged", Members).Invoke(_source, New Object() {EventArgs.Empty})
            End If
        End Sub

    End Class

    ''' <summary>
    ''' The bindings putting their value into their control on this thread.
    ''' </summary>
    <ThreadStatic()> _
    Private Shared _pushing As HashSet(Of Binding)

    ''' <summary>
    ''' The bindings whose control's value changed since they last put a value into it or took
    ''' one from it.
    ''' </summary>
    Private Shared ReadOnly _modified As New ConditionalWeakTable(Of Binding, Object)

    Public Shared Sub EnterPush(ByVal __instance As Binding)
        If _pushing Is Nothing Then
            _pushing = New HashSet(Of Binding)
        End If
        _pushing.Add(__instance)
        _modified.Remove(__instance)
    End Sub

    Public Shared Sub LeavePush(ByVal __instance As Binding)
        _pushing.Remove(__instance)
    End Sub

    ''' <summary>
    ''' The .NET Framework's binding takes no change of its control's property that it made itself.
    ''' </summary>
    Public Shared Function NoPullWhilePushing(ByVal __instance As Binding) As Boolean
        If _pushing IsNot Nothing AndAlso _pushing.Contains(__instance) Then
            Return False
        End If
        _modified.Remove(__instance)
        _modified.Add(__instance, __instance)
        Return True
    End Function

    ''' <summary>
    ''' Mono's binding looks for its control's change event under the property name as the binding
    ''' spells it ("nullableDateonly"); the .NET Framework's under the name of the property found.
    ''' </summary>
    Public Shared Sub ChangedEventOfTheProperty(ByVal o As Object, ByRef property_name As String)
        If o Is Nothing OrElse String.IsNullOrEmpty(property_name) Then
            Return
        End If
        Dim found As PropertyDescriptor = TypeDescriptor.GetProperties(o).Find(property_name, True)
        If found IsNot Nothing Then
            property_name = found.Name
        End If
    End Sub

    ''' <summary>
    ''' Mono's binding writes its control's value back whenever the control validates; the .NET
    ''' Framework's, unless forced, only when the control changed it (or cannot tell of changes).
    ''' </summary>
    Public Shared Function PullOnlyModified(ByVal __instance As Binding, ByVal force As Boolean, ByRef __result As Boolean) As Boolean
        Dim changed As Object = Nothing
        If force OrElse _modified.TryGetValue(__instance, changed) OrElse __instance.BindableComponent Is Nothing OrElse _
                TypeDescriptor.GetEvents(__instance.BindableComponent).Find(__instance.PropertyName & "Changed", True) Is Nothing Then
            _modified.Remove(__instance)
            Return True
        End If
        __result = True
        Return False
    End Function

    ''' <summary>
    ''' The form being closed on this thread, while its WM_CLOSE is handled.
    ''' </summary>
    <ThreadStatic()> _
    Private Shared _closing As Form

    Public Shared Sub EnterClose(ByVal __instance As Form, ByRef __state As Form)
        __state = _closing
        _closing = __instance
    End Sub

    Public Shared Sub LeaveClose(ByVal __state As Form)
        _closing = __state
    End Sub

    ''' <summary>
    ''' Mono validates all of a closing form's controls; the .NET Framework validates none of a
    ''' modal form's.
    ''' </summary>
    Public Shared Function NoValidationOnModalClose(ByVal __instance As Form, ByRef __result As Boolean) As Boolean
        If __instance IsNot _closing OrElse Not __instance.Modal Then
            Return True
        End If
        __result = True
        Return False
    End Function

    ''' <summary>
    ''' Mono raises a form's Shown when the form is made visible, also before it has loaded (a
    ''' dialog made visible before its window is created); the .NET Framework raises Shown at the
    ''' end of Load, through the message queue, so it runs once the form is up.
    ''' </summary>
    Public Shared Sub NoShownBeforeLoad(ByVal __instance As Form, ByVal value As Boolean)
        If value AndAlso Not CBool(GetType(Form).GetField("is_loaded", Members).GetValue(__instance)) Then
            GetType(Form).GetField("shown_raised", Members).SetValue(__instance, True)
        End If
    End Sub

    Public Shared Sub ShownAfterLoad(ByVal __instance As Form)
        GetType(Form).GetField("shown_raised", Members).SetValue(__instance, True)
        If __instance.IsHandleCreated AndAlso Not __instance.IsDisposed Then
            __instance.BeginInvoke(New System.Windows.Forms.MethodInvoker( _
                Sub()
                    If Not __instance.IsDisposed Then
                        GetType(Form).GetMethod("OnShown", Members).Invoke(__instance, New Object() {EventArgs.Empty})
                    End If
                End Sub))
        End If
    End Sub

End Class
