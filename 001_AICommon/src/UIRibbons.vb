''' <summary>
''' Wraps a running Inventor application and returns its ribbons and ribbon tabs by fixed internal
''' names, so callers do not have to repeat the key strings. Every getter goes back to
''' IApp.UserInterfaceManager.Ribbons on each read and caches nothing, so results always come from
''' the live interface. Tab getters first resolve their ribbon through the matching ribbon property,
''' then look up one key in that ribbon's RibbonTabs. Plain getters let a failed lookup reach the
''' caller. The seven PritenorDefault getters, one per ribbon, catch a failed lookup and create the
''' tab, so repeated reads return the same tab.
''' </summary>
Public Class UIRibbons
    ''' <summary>
    ''' The only state in the class, and every property dereferences it. A Nothing passed to the
    ''' constructor is not rejected there; it surfaces as a NullReferenceException on the first
    ''' property read.
    ''' </summary>
    Private IApp As Inventor.Application

    ''' <summary>
    ''' Stores the reference as given and performs no lookups, so construction cannot fail because a
    ''' ribbon or tab is absent; such failures appear only when a property is read.
    ''' </summary>
    Public Sub New(ByVal InventorApp As Inventor.Application)
        IApp = InventorApp
    End Sub

#Region "ribbon"
    ''' <summary>
    ''' Ribbons are looked up by internal name, and the string is passed exactly as written. Item is
    ''' evaluated again on every read, so two reads each query the application rather than reuse a
    ''' stored ribbon.
    ''' </summary>
    Public ReadOnly Property ZeroDocRibbon() As Inventor.Ribbon
        Get
            Return IApp.UserInterfaceManager.Ribbons.Item("ZeroDoc")
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as ZeroDocRibbon with the key "Part". The seven ribbon properties differ only
    ''' in their key string, and each tab region below depends on exactly one of them.
    ''' </summary>
    Public ReadOnly Property PartRibbon() As Inventor.Ribbon
        Get
            Return IApp.UserInterfaceManager.Ribbons.Item("Part")
        End Get

    End Property
    ''' <summary>
    ''' Assembly tab getters resolve through this property. Each tab read therefore performs this
    ''' ribbon lookup first and the tab lookup second: two collection lookups per read.
    ''' </summary>
    Public ReadOnly Property AssemblyRibbon() As Inventor.Ribbon
        Get
            Return IApp.UserInterfaceManager.Ribbons.Item("Assembly")
        End Get

    End Property
    ''' <summary>
    ''' Used by the Drawing region, including the TRM and 3Di keys there, which this class only
    ''' looks up and never creates.
    ''' </summary>
    Public ReadOnly Property DrawingRibbon() As Inventor.Ribbon
        Get
            Return IApp.UserInterfaceManager.Ribbons.Item("Drawing")
        End Get
    End Property
    ''' <summary>
    ''' Key "Presentation"; only the Presentation tab region below reads it.
    ''' </summary>
    Public ReadOnly Property PresentationRibbon() As Inventor.Ribbon
        Get
            Return IApp.UserInterfaceManager.Ribbons.Item("Presentation")
        End Get
    End Property
    ''' <summary>
    ''' The key keeps the lowercase leading i of the property name. The string goes to Item
    ''' unchanged, so the spelling must stay as it is.
    ''' </summary>
    Public ReadOnly Property iFeaturesRibbon() As Inventor.Ribbon
        Get
            Return IApp.UserInterfaceManager.Ribbons.Item("iFeatures")
        End Get
    End Property
    ''' <summary>
    ''' Key "UnknownDocument"; its tab region uses keys that appear in no other region, plus the
    ''' Vault, GetStarted and AddIns keys shared with the others.
    ''' </summary>
    Public ReadOnly Property UnknownDocumentRibbon() As Inventor.Ribbon
        Get
            Return IApp.UserInterfaceManager.Ribbons.Item("UnknownDocument")
        End Get
    End Property
#End Region

#Region "ZeroDoc Ribbon tabs"
    ''' <summary>
    ''' Fixed tabs use keys with the "id_" prefix. A key the ribbon does not hold makes Item raise,
    ''' and these plain getters do not catch it, so callers must handle that case themselves.
    ''' </summary>
    Public ReadOnly Property ZeroDocRbnTab_GetStarted() As Inventor.RibbonTab
        Get
            Return ZeroDocRibbon.RibbonTabs.Item("id_GetStarted")
        End Get
    End Property
    ''' <summary>
    ''' The key "id_TabTools" recurs on several ribbons. Each getter reads only its own ribbon's
    ''' collection, so the result belongs to that ribbon alone.
    ''' </summary>
    Public ReadOnly Property ZeroDocRbnTab_TabTools() As Inventor.RibbonTab
        Get
            Return ZeroDocRibbon.RibbonTabs.Item("id_TabTools")
        End Get
    End Property
    ''' <summary>
    ''' The Vault and Vault_Upgrade getters resolve only when the running session holds those tabs;
    ''' otherwise a read fails like any unknown key.
    ''' </summary>
    Public ReadOnly Property ZeroDocRbnTab_TabVault() As Inventor.RibbonTab
        Get
            Return ZeroDocRibbon.RibbonTabs.Item("id_TabVault")
        End Get
    End Property
    Public ReadOnly Property ZeroDocRbnTab_TabVault_Upgrade() As Inventor.RibbonTab
        Get
            Return ZeroDocRibbon.RibbonTabs.Item("id_TabVault_Upgrade")
        End Get
    End Property
    ''' <summary>
    ''' Returns the ribbon's existing add-ins tab by key. Unlike the PritenorDefault getter below,
    ''' it never creates anything when the lookup fails.
    ''' </summary>
    Public ReadOnly Property ZeroDocRbnTab_AddInsTab() As Inventor.RibbonTab
        Get
            Return ZeroDocRibbon.RibbonTabs.Item("id_AddInsTab")
        End Get
    End Property


    ''' <summary>
    ''' Marked Default, so indexing an instance with a client id, as in ribbons(clientId), reads
    ''' this ZeroDoc tab; VB permits a default property here only because it takes a parameter. The
    ''' first read falls into the Catch and creates the tab with display name "Pritenor" under the
    ''' given client id. Later reads find the tab by internal name and return it, so the argument
    ''' matters only on that first read.
    ''' </summary>
    Default Public ReadOnly Property ZeroDocRbnTab_PritenorDefault(ByVal AddInGUID As String) As Inventor.RibbonTab
        Get
            ' This variable holds the key, not the caption. It is both the
            ' name looked up and the internal-name argument of Add, while "Pritenor" is the
            ' text shown on the tab. Both uses must keep the same string, or the lookup never
            ' finds the tab it created and Add runs on every call.
            Dim internalName As String = "tordevia_Default"
            ' Any exception from Item leads to Add, not only a missing key. If Add then fails as
            ' well, that exception is not caught and reaches the caller.
            Try
                ZeroDocRbnTab_PritenorDefault = ZeroDocRibbon.RibbonTabs.Item(internalName)
            Catch ex As Exception
                ' No target tab or position is passed, so placement is left to Add's defaults. The
                ' new tab becomes the property's return value and is not stored anywhere in this
                ' class.
                ZeroDocRbnTab_PritenorDefault = ZeroDocRibbon.RibbonTabs.Add("Pritenor", internalName, AddInGUID)
            End Try
        End Get
    End Property

#End Region

#Region "Part Ribbon tabs"
    ''' <summary>
    ''' Each Part tab getter resolves PartRibbon again. Reading PartRbnTab_TabModel twice, for
    ''' example, performs four lookups: two ribbon lookups and two tab lookups.
    ''' </summary>
    Public ReadOnly Property PartRbnTab_TabSheetMetal() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabSheetMetal")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabFlatPattern() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabFlatPattern")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabModel() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabModel")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabInspect() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabInspect")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabTools() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabTools")
        End Get
    End Property
    ''' <summary>
    ''' Uses the same key as the Assembly, Drawing and Presentation Manage getters; the getters
    ''' differ only in which ribbon they read.
    ''' </summary>
    Public ReadOnly Property PartRbnTab_TabManage() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabManage")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabView() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabView")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabEnvironments() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabEnvironments")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabVault() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabVault")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabVault_Upgrade() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabVault_Upgrade")
        End Get
    End Property
    ''' <summary>
    ''' The GetStarted and AddInsTab keys repeat in every region. Editing the key in one getter
    ''' changes only that ribbon's lookup.
    ''' </summary>
    Public ReadOnly Property PartRbnTab_GetStarted() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_GetStarted")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_AddInsTab() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_AddInsTab")
        End Get
    End Property

    'contextual tabs
    Public ReadOnly Property PartRbnTab_TabSketch() As Inventor.RibbonTab
        Get
            ' Contextual tabs go through the same RibbonTabs collection and key scheme as the
            ' fixed tabs. Each _Exit key is a separate string looked up on its own and is not
            ' derived from the main tab's key.
            Return PartRibbon.RibbonTabs.Item("id_TabSketch")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabSketch_Exit() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabSketch_Exit")
        End Get
    End Property

    Public ReadOnly Property PartRbnTab_Tab3DSketch() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_Tab3DSketch")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_Tab3DSketch_Exit() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_Tab3DSketch_Exit")
        End Get
    End Property
    ''' <summary>
    ''' Construction and its _Exit key are independent reads; a failure of one says nothing about
    ''' the other.
    ''' </summary>
    Public ReadOnly Property PartRbnTab_TabConstruction() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabConstruction")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabConstruction_Exit() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabConstruction_Exit")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabEditBaseSolid() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabEditBaseSolid")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabEditBaseSolid_Exit() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabEditBaseSolid_Exit")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabRoute() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabRoute")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabRoute_Exit() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabRoute_Exit")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabRender() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabRender")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabRender_Exit() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabRender_Exit")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabStressAnalysis_Exit() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabStressAnalysis_Exit")
        End Get
    End Property
    ''' <summary>
    ''' The AFEA keys are also used in the Assembly region, but here they resolve against the Part
    ''' ribbon only.
    ''' </summary>
    Public ReadOnly Property PartRbnTab_TabAFEA() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabAFEA")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabAFEA_Exit() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabAFEA_Exit")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabAECExchange() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabAECExchange")
        End Get
    End Property
    Public ReadOnly Property PartRbnTab_TabAECExchange_Exit() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabAECExchange_Exit")
        End Get
    End Property
    ''' <summary>
    ''' The return tab key has no _Exit suffix and is read like any fixed key, raising if absent.
    ''' </summary>
    Public ReadOnly Property PartRbnTab_TabReturn() As Inventor.RibbonTab
        Get
            Return PartRibbon.RibbonTabs.Item("id_TabReturn")
        End Get
    End Property

    ''' <summary>
    ''' Same find-or-create steps as the ZeroDoc default tab, applied to the Part ribbon's own
    ''' collection. Creating the tab here does not create it on any other ribbon, so each ribbon's
    ''' getter must be read once for the tab to appear there. Unlike the ZeroDoc variant, this
    ''' property is not Default and must be reached by name.
    ''' </summary>
    Public ReadOnly Property PartRbnTab_PritenorDefault(ByVal AddInGUID As String) As Inventor.RibbonTab
        Get
            Dim internalName As String = "tordevia_Default"
            ' Example: a first read with client id A creates the tab; a later read with client id
            ' B finds it by internal name and returns the tab created under A, because the
            ' argument is used only in the Catch branch.
            Try
                PartRbnTab_PritenorDefault = PartRibbon.RibbonTabs.Item(internalName)
            Catch ex As Exception
                PartRbnTab_PritenorDefault = PartRibbon.RibbonTabs.Add("Pritenor", internalName, AddInGUID)
            End Try
        End Get
    End Property
#End Region

#Region "Assembly Ribbon tabs"
    ''' <summary>
    ''' Assembly getters follow the Part pattern: each read resolves AssemblyRibbon afresh and then
    ''' looks up one fixed key, raising for any key the ribbon does not hold.
    ''' </summary>
    Public ReadOnly Property AssemblyRbnTab_TabAssemble() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabAssemble")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabDesign() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabDesign")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabModel() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabModel")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabWeld() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabWeld")
        End Get
    End Property
    ''' <summary>
    ''' The _ReturnParent key is distinct from id_TabWeld and is looked up independently, with no
    ''' fallback to the weld tab.
    ''' </summary>
    Public ReadOnly Property AssemblyRbnTab_TabWeld_ReturnParent() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabWeld_ReturnParent")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabInspect() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabInspect")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabTools() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabTools")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabManage() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabManage")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabView() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabView")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabEnvironments() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabEnvironments")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabVault() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabVault")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabVault_Upgrade() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabVault_Upgrade")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_GetStarted() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_GetStarted")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_AddInsTab() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_AddInsTab")
        End Get
    End Property

    'contextual tabs
    Public ReadOnly Property AssemblyRbnTab_TabSketch() As Inventor.RibbonTab
        Get
            ' These sketch keys match those in the Part and Drawing regions but resolve against
            ' the Assembly ribbon.
            Return AssemblyRibbon.RibbonTabs.Item("id_TabSketch")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabSketch_Exit() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabSketch_Exit")
        End Get
    End Property
    ''' <summary>
    ''' Tube and pipe use four keys (main, _Exit, _Run and _Run_Exit), each looked up independently
    ''' with no fallback between them.
    ''' </summary>
    Public ReadOnly Property AssemblyRbnTab_TabTube_Pipe() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabTube_Pipe")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabTube_Pipe_Exit() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabTube_Pipe_Exit")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabTube_Pipe_Run() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabTube_Pipe_Run")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabTube_Pipe_Run_Exit() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabTube_Pipe_Run_Exit")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabCable_Harness() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabCable_Harness")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabCable_Harness_Exit() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabCable_Harness_Exit")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabRender() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabRender")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabRender_Exit() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabRender_Exit")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabSimulation() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabSimulation")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabSimulation_Exit() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabSimulation_Exit")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabAECExchange() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabAECExchange")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabAECExchange_Exit() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabAECExchange_Exit")
        End Get
    End Property

    ''' <summary>
    ''' The same return key appears in the Part, Drawing and Presentation regions; this getter reads
    ''' only the Assembly ribbon's copy.
    ''' </summary>
    Public ReadOnly Property AssemblyRbnTab_TabReturn() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabReturn")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabAFEA() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabAFEA")
        End Get
    End Property
    Public ReadOnly Property AssemblyRbnTab_TabAFEA_Exit() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("id_TabAFEA_Exit")
        End Get
    End Property

    ''' <summary>
    ''' This key and the one below sit outside the "id_" set and are not created here, unlike
    ''' the Pritenor default tabs. If nothing has added them, the lookup behaves as for any other
    ''' unknown key.
    ''' </summary>
    Public ReadOnly Property AssemblyRbnTabu_TRM_AsmRibbonTab() As Inventor.RibbonTab
        Get
            ' The key starts with a capital T, whereas the default tabs use "tordevia_Default".
            ' Both strings are passed exactly as written.
            Return AssemblyRibbon.RibbonTabs.Item("Tordevia_TRM_AsmRibbonTab")
        End Get
    End Property

    Public ReadOnly Property AssemblyRbnTabu3Di_AsmRibbonTab() As Inventor.RibbonTab
        Get
            Return AssemblyRibbon.RibbonTabs.Item("Alu3Di_AsmRibbonTab")
        End Get
    End Property

    ''' <summary>
    ''' Uses the same internal name as every other default-tab getter. The tab found or created here
    ''' belongs to the Assembly ribbon's collection and, on its first read, is created under the
    ''' client id passed then.
    ''' </summary>
    Public ReadOnly Property AssemblyRbnTab_PritenorDefault(ByVal AddInGUID As String) As Inventor.RibbonTab
        Get
            Dim internalName As String = "tordevia_Default"
            Try
                AssemblyRbnTab_PritenorDefault = AssemblyRibbon.RibbonTabs.Item(internalName)
            Catch ex As Exception
                AssemblyRbnTab_PritenorDefault = AssemblyRibbon.RibbonTabs.Add("Pritenor", internalName, AddInGUID)
            End Try
        End Get

    End Property
#End Region

#Region "Drawing Ribbon tabs"
    ''' <summary>
    ''' Drawing getters read DrawingRibbon on each access and look up one fixed key each; a missing
    ''' tab raises to the caller.
    ''' </summary>
    Public ReadOnly Property DrawingRbnTab_TabPlaceViews() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabPlaceViews")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabAnnotate() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabAnnotate")
        End Get
    End Property
    ''' <summary>
    ''' Looked up independently of id_TabAnnotate; the two getters share nothing except the ribbon
    ''' they read.
    ''' </summary>
    Public ReadOnly Property DrawingRbnTab_TabAnnotateESKD() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabAnnotateESKD")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabTools() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabTools")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabManage() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabManage")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabView() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabView")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabEnvironments() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabEnvironments")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabNailboard() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabNailboard")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabVault() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabVault")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabVault_Upgrade() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabVault_Upgrade")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_GetStarted() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_GetStarted")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_AddInsTab() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_AddInsTab")
        End Get
    End Property

    'contextual tabs
    Public ReadOnly Property DrawingRbnTab_TabSketch() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabSketch")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabSketch_Exit() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabSketch_Exit")
        End Get
    End Property
    ''' <summary>
    ''' The nailboard _Exit key is read on its own, separately from id_TabNailboard above.
    ''' </summary>
    Public ReadOnly Property DrawingRbnTab_TabNailboard_Exit() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabNailboard_Exit")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabReview() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabReview")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabNailboard_Review() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabNailboard_Review")
        End Get
    End Property
    Public ReadOnly Property DrawingRbnTab_TabReturn() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("id_TabReturn")
        End Get
    End Property
    ''' <summary>
    ''' Like its Assembly counterpart, this key is only looked up. A read before anything has added
    ''' the tab raises, as with any unknown key.
    ''' </summary>
    Public ReadOnly Property DrawingRbnTabu_TRM_DrwRibbonTab() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("Tordevia_TRM_DrwRibbonTab")
        End Get
    End Property

    Public ReadOnly Property DrawingRbnTabu3Di_DrwRibbonTab() As Inventor.RibbonTab
        Get
            Return DrawingRibbon.RibbonTabs.Item("Alu3Di_DrwRibbonTab")
        End Get
    End Property

    ''' <summary>
    ''' Find-or-create for the Drawing ribbon. The display name "Pritenor" and the internal name are
    ''' identical across all seven default-tab getters, so a change to either must be repeated in
    ''' each of them to keep the ribbons consistent.
    ''' </summary>
    Public ReadOnly Property DrawingRbnTab_PritenorDefault(ByVal AddInGUID As String) As Inventor.RibbonTab
        Get
            Dim internalName As String = "tordevia_Default"
            ' A tab this getter creates on the Drawing ribbon does not satisfy the other ribbons'
            ' lookups, since each getter searches only its own ribbon's collection.
            Try
                DrawingRbnTab_PritenorDefault = DrawingRibbon.RibbonTabs.Item(internalName)
            Catch ex As Exception
                DrawingRbnTab_PritenorDefault = DrawingRibbon.RibbonTabs.Add("Pritenor", internalName, AddInGUID)
            End Try
        End Get
    End Property
#End Region

#Region "Presentation Ribbon tabs"
    ''' <summary>
    ''' Each Presentation getter resolves PresentationRibbon first and then looks up its key.
    ''' </summary>
    Public ReadOnly Property PresentationRbnTab_TabManage() As Inventor.RibbonTab
        Get
            Return PresentationRibbon.RibbonTabs.Item("id_TabManage")
        End Get
    End Property
    Public ReadOnly Property PresentationRbnTab_TabTools() As Inventor.RibbonTab
        Get
            Return PresentationRibbon.RibbonTabs.Item("id_TabTools")
        End Get
    End Property
    Public ReadOnly Property PresentationRbnTab_TabView() As Inventor.RibbonTab
        Get
            Return PresentationRibbon.RibbonTabs.Item("id_TabView")
        End Get
    End Property
    Public ReadOnly Property PresentationRbnTab_TabEnvironments() As Inventor.RibbonTab
        Get
            Return PresentationRibbon.RibbonTabs.Item("id_TabEnvironments")
        End Get
    End Property
    Public ReadOnly Property PresentationRbnTab_TabVault() As Inventor.RibbonTab
        Get
            Return PresentationRibbon.RibbonTabs.Item("id_TabVault")
        End Get
    End Property
    Public ReadOnly Property PresentationRbnTab_TabVault_Upgrade() As Inventor.RibbonTab
        Get
            Return PresentationRibbon.RibbonTabs.Item("id_TabVault_Upgrade")
        End Get
    End Property
    Public ReadOnly Property PresentationRbnTab_GetStarted() As Inventor.RibbonTab
        Get
            Return PresentationRibbon.RibbonTabs.Item("id_GetStarted")
        End Get
    End Property
    Public ReadOnly Property PresentationRbnTab_AddInsTab() As Inventor.RibbonTab
        Get
            Return PresentationRibbon.RibbonTabs.Item("id_AddInsTab")
        End Get
    End Property

    'contextual tabs
    Public ReadOnly Property PresentationRbnTab_TabReturn() As Inventor.RibbonTab
        Get
            ' The only contextual key in this region, read like the fixed ones.
            Return PresentationRibbon.RibbonTabs.Item("id_TabReturn")
        End Get
    End Property

    ''' <summary>
    ''' Find-or-create for the Presentation ribbon; after the first read, the client id argument is
    ''' ignored.
    ''' </summary>
    Public ReadOnly Property PresentationRbnTab_PritenorDefault(ByVal AddInGUID As String) As Inventor.RibbonTab
        Get
            Dim internalName As String = "tordevia_Default"
            Try
                PresentationRbnTab_PritenorDefault = PresentationRibbon.RibbonTabs.Item(internalName)
            Catch ex As Exception
                PresentationRbnTab_PritenorDefault = PresentationRibbon.RibbonTabs.Add("Pritenor", internalName, AddInGUID)
            End Try
        End Get
    End Property
#End Region

#Region "iFeatures Ribbon tabs"
    ''' <summary>
    ''' The iFeatures getters read the ribbon keyed "iFeatures". id_TabiFeature appears only in this
    ''' region.
    ''' </summary>
    Public ReadOnly Property iFeaturesRbnTab_TabiFeature() As Inventor.RibbonTab
        Get
            Return iFeaturesRibbon.RibbonTabs.Item("id_TabiFeature")
        End Get
    End Property
    Public ReadOnly Property iFeaturesRbnTab_TabTools() As Inventor.RibbonTab
        Get
            Return iFeaturesRibbon.RibbonTabs.Item("id_TabTools")
        End Get
    End Property
    Public ReadOnly Property iFeaturesRbnTab_TabView() As Inventor.RibbonTab
        Get
            Return iFeaturesRibbon.RibbonTabs.Item("id_TabView")
        End Get
    End Property
    Public ReadOnly Property iFeaturesRbnTab_TabEnvironments() As Inventor.RibbonTab
        Get
            Return iFeaturesRibbon.RibbonTabs.Item("id_TabEnvironments")
        End Get
    End Property
    Public ReadOnly Property iFeaturesRbnTab_TabVault() As Inventor.RibbonTab
        Get
            Return iFeaturesRibbon.RibbonTabs.Item("id_TabVault")
        End Get
    End Property
    Public ReadOnly Property iFeaturesRbnTab_TabVault_Upgrade() As Inventor.RibbonTab
        Get
            Return iFeaturesRibbon.RibbonTabs.Item("id_TabVault_Upgrade")
        End Get
    End Property
    Public ReadOnly Property iFeaturesRbnTab_GetStarted() As Inventor.RibbonTab
        Get
            Return iFeaturesRibbon.RibbonTabs.Item("id_GetStarted")
        End Get
    End Property
    Public ReadOnly Property iFeaturesRbnTab_AddInsTab() As Inventor.RibbonTab
        Get
            Return iFeaturesRibbon.RibbonTabs.Item("id_AddInsTab")
        End Get
    End Property

    ''' <summary>
    ''' Find-or-create for the iFeatures ribbon, with the same Try and Catch flow as the other
    ''' default-tab getters.
    ''' </summary>
    Public ReadOnly Property iFeaturesRbnTab_PritenorDefault(ByVal AddInGUID As String) As Inventor.RibbonTab
        Get
            Dim internalName As String = "tordevia_Default"
            Try
                iFeaturesRbnTab_PritenorDefault = iFeaturesRibbon.RibbonTabs.Item(internalName)
            Catch ex As Exception
                iFeaturesRbnTab_PritenorDefault = iFeaturesRibbon.RibbonTabs.Add("Pritenor", internalName, AddInGUID)
            End Try
        End Get
    End Property
#End Region

#Region "UnknownDocument Ribbon tabs"
    ''' <summary>
    ''' The keys in this region resolve against the UnknownDocument ribbon and, like the others,
    ''' raise when absent.
    ''' </summary>
    Public ReadOnly Property UnknownDocumentRbnTab_TabCustomView() As Inventor.RibbonTab
        Get
            Return UnknownDocumentRibbon.RibbonTabs.Item("id_TabCustomView")
        End Get
    End Property
    Public ReadOnly Property UnknownDocumentRbnTab_TabEngineersNotebook() As Inventor.RibbonTab
        Get
            Return UnknownDocumentRibbon.RibbonTabs.Item("id_TabEngineersNotebook")
        End Get
    End Property
    Public ReadOnly Property UnknownDocumentRbnTab_TabEngineersNotebookTools() As Inventor.RibbonTab
        Get
            Return UnknownDocumentRibbon.RibbonTabs.Item("id_TabEngineersNotebookTools")
        End Get
    End Property
    Public ReadOnly Property UnknownDocumentRbnTab_TabEngineersNotebookView() As Inventor.RibbonTab
        Get
            Return UnknownDocumentRibbon.RibbonTabs.Item("id_TabEngineersNotebookView")
        End Get
    End Property
    Public ReadOnly Property UnknownDocumentRbnTab_TabVault() As Inventor.RibbonTab
        Get
            Return UnknownDocumentRibbon.RibbonTabs.Item("id_TabVault")
        End Get
    End Property
    Public ReadOnly Property UnknownDocumentRbnTab_TabVault_Upgrade() As Inventor.RibbonTab
        Get
            Return UnknownDocumentRibbon.RibbonTabs.Item("id_TabVault_Upgrade")
        End Get
    End Property
    Public ReadOnly Property UnknownDocumentRbnTab_GetStarted() As Inventor.RibbonTab
        Get
            Return UnknownDocumentRibbon.RibbonTabs.Item("id_GetStarted")
        End Get
    End Property
    Public ReadOnly Property UnknownDocumentRbnTab_AddInsTab() As Inventor.RibbonTab
        Get
            Return UnknownDocumentRibbon.RibbonTabs.Item("id_AddInsTab")
        End Get
    End Property

    ''' <summary>
    ''' The last of the seven default-tab getters, again keyed "tordevia_Default" and created under
    ''' the caller's client id only when the lookup fails.
    ''' </summary>
    Public ReadOnly Property UnknownDocumentRbnTab_PritenorDefault(ByVal AddInGUID As String) As Inventor.RibbonTab
        Get
            Dim internalName As String = "tordevia_Default"
            ' If the UnknownDocumentRibbon lookup itself raises, the Catch also receives it and
            ' evaluates the ribbon again for Add. If that lookup fails again, its exception leaves
            ' the getter.
            Try
                UnknownDocumentRbnTab_PritenorDefault = UnknownDocumentRibbon.RibbonTabs.Item(internalName)
            Catch ex As Exception
                UnknownDocumentRbnTab_PritenorDefault = UnknownDocumentRibbon.RibbonTabs.Add("Pritenor", internalName, AddInGUID)
            End Try
        End Get
    End Property
#End Region


End Class
