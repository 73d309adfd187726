Namespace My.Resources
    
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("NorveTec.RDTabs.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Remplace la propriété CurrentUICulture du thread actuel pour toutes
        '''  les recherches de ressources à l'aide de cette classe de ressource fortement typée.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property ApplicationLogo() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ApplicationLogo", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property NorveTecLogo() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("NorveTecLogo", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_AddFavorite() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_AddFavorite", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_BatchEdit() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_BatchEdit", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_CloseApp() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_CloseApp", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_CloseMultiple() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_CloseMultiple", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_CloseTab() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_CloseTab", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_CollapseMenuBar() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_CollapseMenuBar", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_CollapseTabBar() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_CollapseTabBar", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Console() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Console", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_DefaultConnectionProperties() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_DefaultConnectionProperties", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Disconnect() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Disconnect", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Donate() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Donate", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_DuplicateFavorite() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_DuplicateFavorite", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_ExpandMenuBar() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_ExpandMenuBar", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_ExpandTabBar() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_ExpandTabBar", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Favorite() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Favorite", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Folder() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Folder", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Folder_Add() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Folder_Add", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Folder_Rename() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Folder_Rename", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_FolderOpen() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_FolderOpen", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_FullScreen() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_FullScreen", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Help() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Help", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Info() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Info", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Minimize() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Minimize", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_MoveToFolder() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_MoveToFolder", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_NewTab() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_NewTab", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_NewWindow() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_NewWindow", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Options() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Options", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_PowerShellPrompt() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_PowerShellPrompt", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_PowerShellScriptManager() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_PowerShellScriptManager", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_PowerShellTaskManager() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_PowerShellTaskManager", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_ProfileCleanup() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_ProfileCleanup", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_RDTabsUpdate() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_RDTabsUpdate", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_Reconnect() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_Reconnect", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_RemoteComputerInformation() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_RemoteComputerInformation", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_RemoteDesktopFavorite() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_RemoteDesktopFavorite", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_RemoteDesktopFavorite_Edit() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_RemoteDesktopFavorite_Edit", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_ScreenCapture() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_ScreenCapture", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_ScreenCaptureRegion() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_ScreenCaptureRegion", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_ThumbnailSelector() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_ThumbnailSelector", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property M_TrashCan() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("M_TrashCan", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property Tristate_checked() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Tristate_checked", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property Tristate_indeterminate() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Tristate_indeterminate", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property Tristate_None() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Tristate_None", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property Tristate_unchecked() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Tristate_unchecked", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property W_TSAdmin() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("W_TSAdmin", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Icon semblable à (Icône).
        '''</summary>
        Friend ReadOnly Property W_UAC() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("W_UAC", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
