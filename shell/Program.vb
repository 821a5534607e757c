Imports System.IO
Imports System.Reflection
Imports Microsoft.Practices.CompositeUI
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization
Imports TALMEBEX.ClinicServer.Backend
Imports TALMEBEX.ClinicServer.Hie
Imports TALMEBEX.ClinicServer.Reports
Imports TALMEBEX.ClinicServer.SignIn
Imports TALMEBEX.ClinicServicesDataModule
Imports TALMEBEX.ClinicServicesDataModule.EntityTranslators
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Infrastructure.Library.UI
Imports TALMEBEX.PopUpModule

''' <summary>
''' The start: does the host application's part around the pop-up module. It makes the root work
''' item and the services the rest of the application would add, loads the module, loads a family,
''' publishes one topic and, when the dialogs have closed, writes the family back as JSON.
''' Usage: TALMEBEX.Shell.exe TOPIC FAMILY.json [MEMBER] [VIEWLEVEL or HIETYPE]
''' </summary>
Public NotInheritable Class Program

    Private Sub New()
    End Sub

    <STAThread()> _
    Public Shared Function Main(ByVal args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("Usage: TALMEBEX.Shell.exe TOPIC FAMILY.json [MEMBER] [VIEWLEVEL or HIETYPE]")
            Return 2
        End If
        System.Windows.Forms.Application.EnableVisualStyles()
        Dim root As WorkItem = CreateRootWorkItem()
        AddServices(root, ClinicBackendService.ShippedDataFolder)
        LoadModule(root)
        LoadFamily(root, File.ReadAllText(args(1)), If(args.Length > 2, Integer.Parse(args(2)), 0))
        Publish(root, args(0), If(args.Length > 3, args(3), Nothing))
        Console.Out.WriteLine(SaveFamily(root))
        Return 0
    End Function

    ''' <summary>
    ''' The root work item as the host application makes it, on Windows Forms data binding as the
    ''' dialogs expect it: the "ModalWindows" workspace that the pop-ups open in, and the work item
    ''' started.
    ''' </summary>
    Public Shared Function CreateRootWorkItem() As WorkItem
        MonoBinding.Apply()
        Dim root As New WorkItem
        root.Workspaces.Add(New WindowWorkspace, "ModalWindows")
        root.Run()
        Return root
    End Function

    ''' <summary>
    ''' The services the other modules of the application would add, the back end over the data
    ''' in backendFolder. Each is added after the services it depends on.
    ''' </summary>
    Public Shared Sub AddServices(ByVal root As WorkItem, ByVal backendFolder As String)
        Dim translator As EntityTranslatorService = root.Services.AddNew(Of EntityTranslatorService, IEntityTranslatorService)()
        translator.RegisterEntityTranslator(New DualParticipantSearchDatasetTranslator())
        root.Services.AddNew(Of CodeController.CodeService, CodeController.Interface.Services.ICodeService)()
        root.Services.AddNew(Of ErrorMessageController.ErrorMessageService, ErrorMessageController.Interface.Services.IErrorMessageService)()
        Dim parameters As SystemParameterController.Interface.Services.ISystemParameterService = _
            root.Services.AddNew(Of SystemParameterController.SystemParameterService, SystemParameterController.Interface.Services.ISystemParameterService)()
        root.Services.AddNew(Of NutritionController.NutritionService, NutritionController.Interface.Services.INutritionService)()
        root.Services.AddNew(Of LAClinicCountiesController.LocalAgencyService, LAClinicCountiesController.Interface.Services.ILocalAgencyService)()
        root.Services.AddNew(Of RiskController.RiskService, RiskController.Interface.Services.IRiskService)()
        root.Services.AddNew(Of OrganizationController.OrganizationService, OrganizationController.Interface.Services.IOrganizationService)()
        root.Services.AddNew(Of SecurityService, SecurityController.Interface.Services.ISecurityService)()
        root.Services.AddNew(Of LoginService, LoginController.Interface.Services.ILoginService)()
        root.Services.AddNew(Of UIOutputService, UIOutPutController.Interface.Services.IUIOutputService)()
        Dim backend As New ClinicBackendService(backendFolder, parameters.GetSystemParameter("ClinicServices.MaxSearchResults").IntegerValue.Value)
        root.Services.Add(Of ClinicProxyService.IClinicProxyService)(backend)
        root.Services.Add(Of SystemAdminCSProxyService.ISystemAdminClinicService)(backend)
        root.Services.AddNew(Of ClinicServicesDataModuleService, IClinicServicesDataModuleService)()
    End Sub

    ''' <summary>
    ''' Loads the pop-up module the way the shell loads any module.
    ''' </summary>
    Public Shared Sub LoadModule(ByVal root As WorkItem)
        Dim initializer As ModuleInitializer = root.Items.AddNew(Of ModuleInitializer)()
        initializer.AddServices()
        initializer.Load()
    End Sub

    ''' <summary>
    ''' Puts the family (JSON of a cBenefitFamilyDatasetEntity) into the data module and makes member
    ''' number memberIndex the current member, its first participant the current participant.
    ''' </summary>
    Public Shared Sub LoadFamily(ByVal root As WorkItem, ByVal familyJson As String, ByVal memberIndex As Integer)
        Dim data As IClinicServicesDataModuleService = root.Services.Get(Of IClinicServicesDataModuleService)(True)
        data.LoadFamily(JsonConvert.DeserializeObject(Of cBenefitFamilyDatasetEntity)(familyJson, JsonSettings()))
        data.SelectFamilyMember(memberIndex)
    End Sub

    ''' <summary>
    ''' Publishes the topic with the arguments the module's subscription for it takes. further is
    ''' the view level (True or False) for "ExistingMemberPopUp" and the HIE type for "Show HIE Data".
    ''' </summary>
    Public Shared Sub Publish(ByVal root As WorkItem, ByVal topic As String, ByVal further As String)
        Dim data As IClinicServicesDataModuleService = root.Services.Get(Of IClinicServicesDataModuleService)(True)
        Dim args As EventArgs = EventArgs.Empty
        Select Case topic
            Case "New Member", "Build Participant"
                ' The host's "add member" clears the current member, so the dialog makes a new one.
                data.CurrentFamilyMember = Nothing
            Case "ExistingMemberPopUp"
                args = New Infrastructure.Interface.EventArgs(Of Boolean)(further IsNot Nothing AndAlso Boolean.Parse(further))
            Case "CopyCompletedNtrnEdu"
                args = New Infrastructure.Interface.EventArgs(Of cCompletedNtrEd)(data.CurrentParticipant.cCompletedNtrEdList.OrderBy(Function(record) record.RecordedDt).LastOrDefault())
            Case "CopyFamilyPlanPopup"
                args = New Infrastructure.Interface.EventArgs(Of cFamilyCarePlan)(data.BenefitFamily.cFamilyCarePlanList.OrderBy(Function(plan) plan.RecordedDt).LastOrDefault())
            Case "CopyNutritionGoals"
                args = New Infrastructure.Interface.EventArgs(Of cParticipantCarePlan)(data.CurrentParticipant.cParticipantCarePlanList.OrderBy(Function(plan) plan.RecordedDt).LastOrDefault())
            Case "Show HIE Data"
                PutHIERecords(root, data.CurrentParticipant, ParseHIEType(further))
        End Select
        root.EventTopics(topic).Fire(Nothing, args)
    End Sub

    ''' <summary>
    ''' The host's health screens open the HIE review while they hold the record it fills: a new
    ''' measurement, a new blood work or a new medical documentation. They put the participant's
    ''' HIE records into the root work item's items.
    ''' </summary>
    Private Shared Sub PutHIERecords(ByVal root As WorkItem, ByVal participant As cParticipant, ByVal hieType As EnumHIETypes)
        Dim medDoc As cMedicalDocumentation = Nothing
        Select Case hieType
            Case EnumHIETypes.HealthInformationExchange_BWANTHRO_PART
                participant.cAnthroList.Add(New cAnthro With {.ID = Guid.NewGuid(), .IsNew = True, .Part_ID = participant.ID})
            Case EnumHIETypes.HealthInformationExchange_BWANTHRO_HPART
                participant.cBloodWorkList.Add(New cBloodWork With {.ID = Guid.NewGuid(), .IsNew = True, .Part_ID = participant.ID})
            Case EnumHIETypes.HealthInformationExchange_RX
                medDoc = New cMedicalDocumentation With {.ID = Guid.NewGuid(), .IsNew = True, .Part_ID = participant.ID}
                participant.cMedicalDocumentationList.Add(medDoc)
        End Select
        Dim exchange As New HieExchange()
        exchange.GetRecords(participant.ID, hieType).PutInto(root.Items, medDoc)
    End Sub

    ''' <summary>
    ''' An HIE type by number or by the end of its name (RX, PROGNANCY, INTPARENT, INTCHILD,
    ''' BWANTHRO_PART, BWANTHRO_HPART).
    ''' </summary>
    Private Shared Function ParseHIEType(ByVal text As String) As EnumHIETypes
        Dim number As Byte
        If Byte.TryParse(text, number) Then
            Return CType(number, EnumHIETypes)
        End If
        Dim name As String = [Enum].GetNames(GetType(EnumHIETypes)).First(Function(n) n.EndsWith("_" & text, StringComparison.OrdinalIgnoreCase))
        Return CType([Enum].Parse(GetType(EnumHIETypes), name), EnumHIETypes)
    End Function

    ''' <summary>
    ''' The family as the application would save it: JSON of the data module's dataset.
    ''' </summary>
    Public Shared Function SaveFamily(ByVal root As WorkItem) As String
        Dim data As IClinicServicesDataModuleService = root.Services.Get(Of IClinicServicesDataModuleService)(True)
        Return JsonConvert.SerializeObject(data.BenefitFamilyDatasetEntity, JsonSettings())
    End Function

    Private Shared Function JsonSettings() As JsonSerializerSettings
        Dim settings As New JsonSerializerSettings
        settings.ContractResolver = New StoredPropertiesResolver()
        settings.Formatting = Formatting.Indented
        Return settings
    End Function

    ''' <summary>
    ''' Writes and reads only the read-write properties of the entities: their stored data, not
    ''' the members computed from it nor the links to their parents.
    ''' </summary>
    Private Class StoredPropertiesResolver
        Inherits DefaultContractResolver

        Protected Overrides Function CreateProperty(ByVal member As MemberInfo, ByVal memberSerialization As MemberSerialization) As JsonProperty
            Dim jsonProp As JsonProperty = MyBase.CreateProperty(member, memberSerialization)
            If Not jsonProp.Writable Then
                jsonProp.ShouldSerialize = Function(target) False
            End If
            Return jsonProp
        End Function

    End Class

End Class
