Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GARLERIX.AllaVo.Resources", GetType(Resources).Assembly)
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
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BACKWARD_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BACKWARD_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BACKWARD_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BACKWARD_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BACKWARD_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BACKWARD_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BRUTSIZE_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BRUTSIZE_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CANCEL_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CANCEL_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CANCEL_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CANCEL_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CANCEL_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CANCEL_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property COMMANDEXIT_CORNER_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COMMANDEXIT_CORNER_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property COMMANDEXIT_CORNER_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COMMANDEXIT_CORNER_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property COMMANDEXIT_CORNER_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COMMANDEXIT_CORNER_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property COMMANDEXIT_CORNER_CANCEL_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COMMANDEXIT_CORNER_CANCEL_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property COMMANDEXIT_CORNER_CANCEL_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COMMANDEXIT_CORNER_CANCEL_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property COMMANDEXIT_CORNER_CANCEL_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COMMANDEXIT_CORNER_CANCEL_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property COMMANDEXIT_CORNER_VALID_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COMMANDEXIT_CORNER_VALID_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property COMMANDEXIT_CORNER_VALID_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COMMANDEXIT_CORNER_VALID_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property COMMANDEXIT_CORNER_VALID_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COMMANDEXIT_CORNER_VALID_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CYLINDER_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CYLINDER_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CYLINDER_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CYLINDER_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CYLINDRICAL_FACE_SELECTION_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CYLINDRICAL_FACE_SELECTION_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CYLINDRICAL_FACE_SELECTION_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CYLINDRICAL_FACE_SELECTION_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CYLINDRICAL_FACE_SELECTION_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CYLINDRICAL_FACE_SELECTION_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DELETE_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DELETE_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DELETE_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DELETE_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DELETE_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DELETE_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_FINS_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_FINS_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_FINS_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_FINS_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_FINS_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_FINS_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_HIDDEN_LINES_REMOVED_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_HIDDEN_LINES_REMOVED_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_HIDDEN_LINES_REMOVED_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_HIDDEN_LINES_REMOVED_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_HIDDEN_LINES_REMOVED_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_HIDDEN_LINES_REMOVED_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_HIDDEN_LINES_VISIBLE_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_HIDDEN_LINES_VISIBLE_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_HIDDEN_LINES_VISIBLE_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_HIDDEN_LINES_VISIBLE_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_HIDDEN_LINES_VISIBLE_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_HIDDEN_LINES_VISIBLE_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_MESH_WITH_FINS_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_MESH_WITH_FINS_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_MESH_WITH_FINS_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_MESH_WITH_FINS_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_MESH_WITH_FINS_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_MESH_WITH_FINS_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_SHADED_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_SHADED_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_SHADED_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_SHADED_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_SHADED_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_SHADED_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_SHADED_EDGES_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_SHADED_EDGES_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_SHADED_EDGES_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_SHADED_EDGES_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_SHADED_EDGES_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_SHADED_EDGES_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_STYLE_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_STYLE_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_STYLE_201() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_STYLE_201", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_STYLE_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_STYLE_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_STYLE_321() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_STYLE_321", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_STYLE_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_STYLE_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_STYLE_401() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_STYLE_401", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_WIREFRAME_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_WIREFRAME_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_WIREFRAME_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_WIREFRAME_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DISPLAY_WIREFRAME_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DISPLAY_WIREFRAME_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DRAG_AND_DROP_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DRAG_AND_DROP_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DRAG_AND_DROP_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DRAG_AND_DROP_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DRAG_AND_DROP_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DRAG_AND_DROP_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EDIT_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EDIT_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EDIT_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EDIT_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EDIT_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EDIT_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ERROR_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ERROR_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ERROR_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ERROR_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ERROR_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ERROR_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FORWARD_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FORWARD_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FORWARD_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FORWARD_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FORWARD_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FORWARD_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GROUP_BY_OPERATION_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GROUP_BY_OPERATION_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GROUP_BY_TOOL_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GROUP_BY_TOOL_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HELP_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HELP_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HELP_32_PNG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HELP_32_PNG", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HELP_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HELP_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HIDE_SHOW_ITEMS_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HIDE_SHOW_ITEMS_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HIDE_SHOW_ITEMS_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HIDE_SHOW_ITEMS_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property HIDE_SHOW_ITEMS_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HIDE_SHOW_ITEMS_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LINKING_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LINKING_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LINKING_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LINKING_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LINKING_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LINKING_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MATE_REF_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MATE_REF_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MATE_REF_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MATE_REF_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MATE_REF_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MATE_REF_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MINUS_RED_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MINUS_RED_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MINUS_RED_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MINUS_RED_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OK_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OK_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OK_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OK_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OK_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OK_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OP0_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OP0_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OP0_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OP0_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OP0_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OP0_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PART_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PART_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PART_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PART_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PART_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PART_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PLANE_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLANE_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PLANE_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLANE_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PLANE_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLANE_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PLUS_GREEN_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLUS_GREEN_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PLUS_GREEN_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLUS_GREEN_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property REBUILD_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REBUILD_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property REBUILD_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REBUILD_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property REBUILD_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REBUILD_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_CIRCLE_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_CIRCLE_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_CIRCLE_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_CIRCLE_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_CIRCLE_3PTS_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_CIRCLE_3PTS_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_CIRCLE_3PTS_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_CIRCLE_3PTS_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_CIRCLE_3PTS_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_CIRCLE_3PTS_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_CIRCLE_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_CIRCLE_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_LOOP_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_LOOP_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_LOOP_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_LOOP_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_LOOP_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_LOOP_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_PARALLELOGRAM_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_PARALLELOGRAM_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_PARALLELOGRAM_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_PARALLELOGRAM_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_PARALLELOGRAM_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_PARALLELOGRAM_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_3PTS_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_3PTS_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_3PTS_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_3PTS_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_3PTS_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_3PTS_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_3PTS_CENTER_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_3PTS_CENTER_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_3PTS_CENTER_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_3PTS_CENTER_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_3PTS_CENTER_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_3PTS_CENTER_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_CENTER_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_CENTER_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_CENTER_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_CENTER_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_CENTER_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_CENTER_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_CORNERS_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_CORNERS_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_CORNERS_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_CORNERS_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_RECT_CORNERS_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_RECT_CORNERS_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_3PT_ARC_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_3PT_ARC_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_3PT_ARC_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_3PT_ARC_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_3PT_ARC_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_3PT_ARC_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_CTRPT_ARC_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_CTRPT_ARC_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_CTRPT_ARC_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_CTRPT_ARC_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_CTRPT_ARC_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_CTRPT_ARC_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_STRAIGHT_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_STRAIGHT_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_STRAIGHT_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_STRAIGHT_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_STRAIGHT_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_STRAIGHT_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_STRAIGHT_CTRPT_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_STRAIGHT_CTRPT_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_STRAIGHT_CTRPT_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_STRAIGHT_CTRPT_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SKETCH_SLOT_STRAIGHT_CTRPT_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SKETCH_SLOT_STRAIGHT_CTRPT_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SLICING_PLANES_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SLICING_PLANES_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SLICING_PLANES_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SLICING_PLANES_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SLICING_PLANES_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SLICING_PLANES_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SMART_TRAJECTORY_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SMART_TRAJECTORY_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SMART_TRAJECTORY_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SMART_TRAJECTORY_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SMART_TRAJECTORY_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SMART_TRAJECTORY_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property STOCK_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STOCK_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property STOCK_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STOCK_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property STOCK_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STOCK_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property STOP_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STOP_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property STOP_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STOP_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property STOP_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STOP_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SURFACE_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SURFACE_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SURFACE_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SURFACE_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SURFACE_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SURFACE_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SURFACE_FOLDER_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SURFACE_FOLDER_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SURFACE_FOLDER_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SURFACE_FOLDER_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SURFACE_FOLDER_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SURFACE_FOLDER_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TOGGLE_GREEN_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TOGGLE_GREEN_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TOGGLE_GREEN_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TOGGLE_GREEN_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TOGGLE_GREEN_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TOGGLE_GREEN_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TOGGLE_RED_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TOGGLE_RED_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TOGGLE_RED_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TOGGLE_RED_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TOGGLE_RED_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TOGGLE_RED_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TOOL_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TOOL_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TOOL_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TOOL_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TOOL_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TOOL_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TRAJECTORY_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TRAJECTORY_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TRAJECTORY_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TRAJECTORY_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TRAJECTORY_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TRAJECTORY_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VIEW_SELECTOR_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VIEW_SELECTOR_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VIEW_SELECTOR_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VIEW_SELECTOR_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VIEW_SELECTOR_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VIEW_SELECTOR_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VIEW_ZOOM_AREA_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VIEW_ZOOM_AREA_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VIEW_ZOOM_AREA_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VIEW_ZOOM_AREA_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VIEW_ZOOM_AREA_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VIEW_ZOOM_AREA_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VIEW_ZOOM_FIT_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VIEW_ZOOM_FIT_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VIEW_ZOOM_FIT_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VIEW_ZOOM_FIT_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VIEW_ZOOM_FIT_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VIEW_ZOOM_FIT_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
