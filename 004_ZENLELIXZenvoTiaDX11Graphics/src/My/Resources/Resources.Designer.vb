Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ZENLELIX.ZenvoTia.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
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
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _218() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("218", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _218_norm() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("218_norm", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _Next() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Next", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property blue_metal_plate_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blue_metal_plate_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property blue_metal_plate_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blue_metal_plate_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp1", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bmp3() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bmp3", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property brick_4_diff_4k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("brick_4_diff_4k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property brick_4_nor_dx_4k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("brick_4_nor_dx_4k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Cancel() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Cancel", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Docking Notifications.
        '''</summary>
        Friend ReadOnly Property Category_DockingNotification() As String
            Get
                Return ResourceManager.GetString("Category_DockingNotification", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Property Changed Notifications.
        '''</summary>
        Friend ReadOnly Property Category_PropertyChanged() As String
            Get
                Return ResourceManager.GetString("Category_PropertyChanged", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 430 core
        '''
        '''uniform vec4 color;
        '''
        '''void main()
        '''{
        '''	gl_FragColor = color;
        '''}.
        '''</summary>
        Friend ReadOnly Property colorgs() As String
            Get
                Return ResourceManager.GetString("colorgs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 150
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''layout(lines_adjacency ) in;
        '''layout(line_strip, max_vertices = 16 ) out;
        '''
        '''in vec4 color_gs[ 4];
        ''' 
        '''out vec4 color_fs;
        '''
        '''uniform mat4 modelMatrix;
        '''uniform mat4 viewMatrix;
        '''uniform mat4 projectionMatrix;
        '''uniform mat4 hyMatrix;
        '''
        '''uniform int thickness;
        ''' 
        '''void main() {
        '''    vec4 p0 =  gl_in[ 0].gl_Position;
        '''    vec4 p1 =  gl_in[ 1].gl_Position;
        '''    vec4 p2 =  gl_in[ 2].gl_Position;
        '''    vec4 p3 =  gl_in[ 3].gl_Po [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property colorNgs() As String
            Get
                Return ResourceManager.GetString("colorNgs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 430 core
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''layout(lines_adjacency) in;
        '''layout(line_strip, max_vertices=32) out;
        '''
        '''
        '''in vec4 color_gs[4];  
        '''out vec4 color_fs;
        '''
        '''uniform mat4 modelMatrix;
        '''uniform mat4 viewMatrix;
        '''uniform mat4 projectionMatrix;
        '''uniform mat4 hyMatrix;
        '''
        '''uniform int thickness;
        '''uniform float dash_size;
        '''uniform float angleOffSet;
        '''uniform bool bScreenSpace;
        '''uniform bool bDash;
        '''uniform bool bAnti;
        '''uniform int segment;
        '''float Rotation= 0;  
        '''const float PI = 03 [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property colorNgs2() As String
            Get
                Return ResourceManager.GetString("colorNgs2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 150
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''layout (points) in;
        '''layout (line_strip, max_vertices = 41 ) out;
        ''' 
        '''in vec4 color_gs[ 1];
        '''
        '''out vec4 color_fs;
        '''
        '''uniform mat4 modelMatrix;
        '''uniform mat4 viewMatrix;
        '''uniform mat4 projectionMatrix;
        '''uniform mat4 hyMatrix;
        '''
        '''uniform vec3 vNormal;//in modelSpace
        '''uniform float radiu;
        '''
        '''vec3 GetNormal( vec3 a,  vec3 b , vec3 c)
        '''{
        '''    vec3 norm=cross(a-b,a-c);
        '''    norm=length(norm)==0?norm:normalize(norm);
        '''    return norm;
        '''}
        '''
        '''void main() {       
        '''    int segment = 16;
        '''    vec3 Normal =  vNormal;
        ''' [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property colorNps() As String
            Get
                Return ResourceManager.GetString("colorNps", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 150
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''layout (points) in;
        '''layout (line_strip, max_vertices = 49 ) out;
        ''' 
        '''in vec4 color_gs[ 1];
        '''
        '''out vec4 color_fs;
        '''
        '''uniform mat4 modelMatrix;
        '''uniform mat4 viewMatrix;
        '''uniform mat4 projectionMatrix;
        '''uniform mat4 hyMatrix;
        '''
        '''uniform vec3 vNormal;//in modelSpace
        '''uniform float radiu;
        '''
        '''vec3 GetNormal( vec3 a,  vec3 b , vec3 c)
        '''{
        '''    vec3 norm=cross(a-b,a-c);
        '''    norm=length(norm)==0?norm:normalize(norm);
        '''    return norm;
        '''}
        '''
        '''void main() {       
        '''    int segment = 16;
        '''    vec3 Normal =  vNormal;
        ''' [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property colorNps2() As String
            Get
                Return ResourceManager.GetString("colorNps2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 150
        '''uniform mat4 projectionMatrix, viewMatrix, modelMatrix, modelJoinMatrix;
        '''out vec3 ex_Normal;
        '''out vec4 viewNormal;
        '''in vec3 in_Normal;
        '''in vec4 in_Position;
        '''void main(void) {
        ''' mat4 normalMatrix=  viewMatrix* modelMatrix  * modelJoinMatrix;
        ''' viewNormal=  normalMatrix*vec4(in_Normal, 1.0);
        ''' ex_Normal  =   normalize( vec3( viewNormal.x,  viewNormal.y,  viewNormal.z ));
        ''' gl_Position =projectionMatrix *viewMatrix* modelMatrix * modelJoinMatrix   * in_Position;
        '''}.
        '''</summary>
        Friend ReadOnly Property colorNvs() As String
            Get
                Return ResourceManager.GetString("colorNvs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 150
        '''uniform mat4 projectionMatrix, viewMatrix, modelMatrix, modelJoinMatrix;
        '''out vec3 ex_Normal;
        '''out vec4 viewNormal;
        '''in vec3 in_Normal;
        '''in vec4 in_Position;
        '''void main(void) {
        ''' mat4 normalMatrix=  viewMatrix* modelMatrix  * modelJoinMatrix;
        ''' viewNormal=  normalMatrix*vec4(in_Normal, 1.0);
        ''' ex_Normal  =   normalize( vec3( viewNormal.x,  viewNormal.y,  viewNormal.z    )              );
        ''' gl_Position =projectionMatrix *viewMatrix* modelMatrix * modelJoinMatrix   * in_Position;
        '''}.
        '''</summary>
        Friend ReadOnly Property colorNvs2() As String
            Get
                Return ResourceManager.GetString("colorNvs2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 150
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''uniform vec4 color;
        '''in vec4 color_fs;
        '''
        '''void main()
        '''{
        '''    if(length(color_fs)==0)
        '''        discard;
        '''    gl_FragColor= color_fs;
        '''}.
        '''</summary>
        Friend ReadOnly Property colorps() As String
            Get
                Return ResourceManager.GetString("colorps", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 150
        '''uniform mat4 projectionMatrix, viewMatrix, modelMatrix, modelJoinMatrix;
        '''
        '''in vec4 in_Position;
        '''void main(void) {
        ''' 
        ''' gl_Position =projectionMatrix *viewMatrix* modelMatrix * modelJoinMatrix   * in_Position;
        '''}.
        '''</summary>
        Friend ReadOnly Property colorvs() As String
            Get
                Return ResourceManager.GetString("colorvs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 320 core
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''layout(lines_adjacency) in;
        '''layout(points, max_vertices = 1 ) out;
        '''
        '''in vec4 color_gs[4];
        '''out vec4 color_fs;
        '''void main() {
        ''' gl_Position=gl_in[1].gl_Position;
        '''    color_fs=color_gs[1];
        '''	EmitVertex();
        ''' 
        '''    gl_Position=gl_in[2].gl_Position;
        '''color_fs=color_gs[2];
        '''	EmitVertex();
        ''' 
        '''	EndPrimitive();
        '''}.
        '''</summary>
        Friend ReadOnly Property colorwidegs() As String
            Get
                Return ResourceManager.GetString("colorwidegs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 430 core
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''
        '''layout( location=0 )out vec4 color_frag;
        '''uniform vec4 color;
        '''
        '''void main()
        '''{
        '''    color_frag = color;
        '''}.
        '''</summary>
        Friend ReadOnly Property colorwideps() As String
            Get
                Return ResourceManager.GetString("colorwideps", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 320 core
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''layout( location=0 ) in vec4 position;
        '''
        ''''
        '''uniform mat4 projectionMatrix;
        '''uniform mat4 modelViewMatrix;
        '''
        '''
        '''out vec4 color_gs;
        '''out mat4 projectionMatrix_gs;
        '''out mat4 modelViewMatrix_gs;
        '''
        '''void main() {
        '''    gl_Position = position;
        '''    color_gs = ex_color;
        '''    projectionMatrix_gs=projectionMatrix;
        '''    modelViewMatrix_gs=modelViewMatrix;
        '''}.
        '''</summary>
        Friend ReadOnly Property colorwidevs() As String
            Get
                Return ResourceManager.GetString("colorwidevs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property conc() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("conc", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property concrete_floor_02_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("concrete_floor_02_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property concrete_floor_02_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("concrete_floor_02_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property concrete_floor_worn_001_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("concrete_floor_worn_001_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property concrete_floor_worn_001_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("concrete_floor_worn_001_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property concrete_layers_02_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("concrete_layers_02_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property concrete_layers_02_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("concrete_layers_02_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property concrete_wall_003_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("concrete_wall_003_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property concrete_wall_003_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("concrete_wall_003_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property concrete_wall_008_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("concrete_wall_008_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property concrete_wall_008_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("concrete_wall_008_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Courier() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Courier", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ZenleLixBridge() As Global.System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("ZenleLixBridge", resourceCulture)
                Return CType(obj,Global.System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The content is shown in a floating window.
        '''</summary>
        Friend ReadOnly Property DockAreaEditor_FloatCheckBoxText() As String
            Get
                Return ResourceManager.GetString("DockAreaEditor_FloatCheckBoxText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates if the End User has the permission to dock the windows.
        '''</summary>
        Friend ReadOnly Property DockContent_AllowEndUserDocking_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_AllowEndUserDocking_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the portion of the long dimension of the screen to be used as the visible width or height of the auto-hide window.
        '''</summary>
        Friend ReadOnly Property DockContent_AutoHidePortion_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_AutoHidePortion_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the command for the close button of the window.
        '''</summary>
        Friend ReadOnly Property DockContent_CloseButton_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_CloseButton_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates if the window should show the close button.
        '''</summary>
        Friend ReadOnly Property DockContent_CloseButtonVisible_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_CloseButtonVisible_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The form is an invalid type for this panel. It must implement WeifenLuo.WinFormsUI.Docking.IDockContent.
        '''</summary>
        Friend ReadOnly Property DockContent_Constructor_InvalidForm() As String
            Get
                Return ResourceManager.GetString("DockContent_Constructor_InvalidForm", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the areas where the window can dock to.
        '''</summary>
        Friend ReadOnly Property DockContent_DockAreas_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_DockAreas_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The visible state of the window has changed.
        '''</summary>
        Friend ReadOnly Property DockContent_DockStateChanged_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_DockStateChanged_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates if the window will be hidden or closed when closing by user.
        '''</summary>
        Friend ReadOnly Property DockContent_HideOnClose_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_HideOnClose_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates if the window will show the hint when the window's pane is active.
        '''</summary>
        Friend ReadOnly Property DockContent_ShowHint_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_ShowHint_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the context menu strip to be shown when the right mouse button is pressed on its tab page.
        '''</summary>
        Friend ReadOnly Property DockContent_TabPageContextMenu_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_TabPageContextMenu_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the tab text of the window.
        '''</summary>
        Friend ReadOnly Property DockContent_TabText_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_TabText_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the tool tip of the window.
        '''</summary>
        Friend ReadOnly Property DockContent_ToolTipText_Description() As String
            Get
                Return ResourceManager.GetString("DockContent_ToolTipText_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to AutoHidePortion should be in the range of (0, 1].
        '''</summary>
        Friend ReadOnly Property DockContentHandler_AutoHidePortion_OutOfRange() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_AutoHidePortion_OutOfRange", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value is invalid.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_DockAreas_InvalidValue() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_DockAreas_InvalidValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to DockContent.DockPane cannot be set directly. Instead, you should use DockContent.DockTo function to dock the window to some certain location.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_DockPane_InvalidValue() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_DockPane_InvalidValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to DockContent.FloatPane cannot be set directly. Instead, you should use DockContent.IsFloat property or DockContent.Show function to show the window in floating state.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_FloatPane_InvalidValue() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_FloatPane_InvalidValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to DockContent.IsFloat cannot be set directly. Instead, you should use DockContent.DockState property or DockContent.Show function to show the window in floating state.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_IsFloat_InvalidValue() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_IsFloat_InvalidValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This state cannot be set directly. Instead, you should call DockTo(), Show(), ShowDockList(), ShowFloat() and Hide(). Call DockState and IsHidden to retrieve current dock state.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_SetDockState_InvalidState() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_SetDockState_InvalidState", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to IDockContent.DockPanel cannot be set inside BeforeDockStateChanged event.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_SetDockState_NullPanel() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_SetDockState_NullPanel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to BeforeDockStateChanged and AfterDockStateChanged events cannot handle Show events.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_Show_InvalidBeforeContent() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_Show_InvalidBeforeContent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value is invalid.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_Show_InvalidDockState() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_Show_InvalidDockState", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to previousPane cannot be null.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_Show_InvalidPrevPane() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_Show_InvalidPrevPane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Show cannot be called when dockPanel is null.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_Show_NullDockPanel() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_Show_NullDockPanel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value cannot be null.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_Show_NullPane() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_Show_NullPane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value is invalid.
        '''</summary>
        Friend ReadOnly Property DockContentHandler_ShowHint_InvalidValue() As String
            Get
                Return ResourceManager.GetString("DockContentHandler_ShowHint_InvalidValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the context menu strip to be shown when the right mouse button is pressed on its tab page.
        '''</summary>
        Friend ReadOnly Property DockHandler_TabPageContextMenuStrip_Description() As String
            Get
                Return ResourceManager.GetString("DockHandler_TabPageContextMenuStrip_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PaneDiamond() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PaneDiamond", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PaneDiamond_Bottom() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PaneDiamond_Bottom", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dockindicator_PaneDiamond_Fill() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dockindicator_PaneDiamond_Fill", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PaneDiamond_Hotspot() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PaneDiamond_Hotspot", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PaneDiamond_HotspotIndex() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PaneDiamond_HotspotIndex", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PaneDiamond_Left() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PaneDiamond_Left", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PaneDiamond_Right() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PaneDiamond_Right", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PaneDiamond_Top() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PaneDiamond_Top", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PanelBottom() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PanelBottom", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PanelBottom_Active() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PanelBottom_Active", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PanelFill() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PanelFill", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PanelFill_Active() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PanelFill_Active", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PanelLeft() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PanelLeft", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PanelLeft_Active() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PanelLeft_Active", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PanelRight() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PanelRight", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PanelRight_Active() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PanelRight_Active", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PanelTop() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PanelTop", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockIndicator_PanelTop_Active() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockIndicator_PanelTop_Active", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Docking Indicator.
        '''</summary>
        Friend ReadOnly Property DockIndicator_ToolTipText() As String
            Get
                Return ResourceManager.GetString("DockIndicator_ToolTipText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ActiveContent must belong to Pane.Contents.
        '''</summary>
        Friend ReadOnly Property DockPane_ActiveContent_InvalidValue() As String
            Get
                Return ResourceManager.GetString("DockPane_ActiveContent_InvalidValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockPane_AutoHide() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockPane_AutoHide", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockPane_Close() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockPane_Close", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value cannot be null.
        '''</summary>
        Friend ReadOnly Property DockPane_Constructor_NullContent() As String
            Get
                Return ResourceManager.GetString("DockPane_Constructor_NullContent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to dockPanel cannot be null.
        '''</summary>
        Friend ReadOnly Property DockPane_Constructor_NullDockPanel() As String
            Get
                Return ResourceManager.GetString("DockPane_Constructor_NullDockPanel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockPane_Dock() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockPane_Dock", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to prevPane must be nested-child of this DockPane.
        '''</summary>
        Friend ReadOnly Property DockPane_DockTo_InvalidContainer() As String
            Get
                Return ResourceManager.GetString("DockPane_DockTo_InvalidContainer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to prevPane cannot be null.
        '''</summary>
        Friend ReadOnly Property DockPane_DockTo_NoPrevPane() As String
            Get
                Return ResourceManager.GetString("DockPane_DockTo_NoPrevPane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to container cannot be null.
        '''</summary>
        Friend ReadOnly Property DockPane_DockTo_NullContainer() As String
            Get
                Return ResourceManager.GetString("DockPane_DockTo_NullContainer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to prevPane cannot be null.
        '''</summary>
        Friend ReadOnly Property DockPane_DockTo_NullPrevPane() As String
            Get
                Return ResourceManager.GetString("DockPane_DockTo_NullPrevPane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Prevpane cannot be the same as this DockPane.
        '''</summary>
        Friend ReadOnly Property DockPane_DockTo_SelfPrevPane() As String
            Get
                Return ResourceManager.GetString("DockPane_DockTo_SelfPrevPane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value is invalid.
        '''</summary>
        Friend ReadOnly Property DockPane_FloatWindow_InvalidValue() As String
            Get
                Return ResourceManager.GetString("DockPane_FloatWindow_InvalidValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockPane_Option() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockPane_Option", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockPane_OptionAddNewWindow() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockPane_OptionAddNewWindow", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DockPane_OptionOverflow() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DockPane_OptionOverflow", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Content must belong to DockPane.DisplayingContents.
        '''</summary>
        Friend ReadOnly Property DockPane_SetContentIndex_InvalidContent() As String
            Get
                Return ResourceManager.GetString("DockPane_SetContentIndex_InvalidContent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to index must be equal to or greater than zero and less than or equal to DisplayingContentsCount.
        '''</summary>
        Friend ReadOnly Property DockPane_SetContentIndex_InvalidIndex() As String
            Get
                Return ResourceManager.GetString("DockPane_SetContentIndex_InvalidIndex", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This state cannot be set directly. Instead, you should call functions such as Dock(), Float() and Close().
        '''</summary>
        Friend ReadOnly Property DockPane_SetDockState_InvalidState() As String
            Get
                Return ResourceManager.GetString("DockPane_SetDockState_InvalidState", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Auto Hide.
        '''</summary>
        Friend ReadOnly Property DockPaneCaption_ToolTipAutoHide() As String
            Get
                Return ResourceManager.GetString("DockPaneCaption_ToolTipAutoHide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Close.
        '''</summary>
        Friend ReadOnly Property DockPaneCaption_ToolTipClose() As String
            Get
                Return ResourceManager.GetString("DockPaneCaption_ToolTipClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Options.
        '''</summary>
        Friend ReadOnly Property DockPaneCaption_ToolTipOptions() As String
            Get
                Return ResourceManager.GetString("DockPaneCaption_ToolTipOptions", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ActiveAutoHideContent must belong to DockPanel.
        '''</summary>
        Friend ReadOnly Property DockPanel_ActiveAutoHideContent_InvalidValue() As String
            Get
                Return ResourceManager.GetString("DockPanel_ActiveAutoHideContent_InvalidValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value is invalid.
        '''</summary>
        Friend ReadOnly Property DockPanel_ActiveContentChanged_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_ActiveContentChanged_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value is invalid.
        '''</summary>
        Friend ReadOnly Property DockPanel_ActiveDocumentChanged_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_ActiveDocumentChanged_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value is invalid.
        '''</summary>
        Friend ReadOnly Property DockPanel_ActivePaneChanged_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_ActivePaneChanged_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates if the End User has the permission to dock the windows.
        '''</summary>
        Friend ReadOnly Property DockPanel_AllowEndUserDocking_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_AllowEndUserDocking_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates if the End User has the permission to nest a window in the same pane as another window.
        '''</summary>
        Friend ReadOnly Property DockPanel_AllowEndUserNestedDocking_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_AllowEndUserNestedDocking_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value is invalid.
        '''</summary>
        Friend ReadOnly Property DockPanel_ContentAdded_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_ContentAdded_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value is invalid.
        '''</summary>
        Friend ReadOnly Property DockPanel_ContentRemoved_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_ContentRemoved_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to The default size for a float window.
        '''</summary>
        Friend ReadOnly Property DockPanel_DefaultFloatWindowSize_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_DefaultFloatWindowSize_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to dockPanel.
        '''</summary>
        Friend ReadOnly Property DockPanel_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the portion of the dimension of the docking area to be used as the bottom dock area.
        '''</summary>
        Friend ReadOnly Property DockPanel_DockBottomPortion_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_DockBottomPortion_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the portion of the dimension of the docking area to be used as the left dock area.
        '''</summary>
        Friend ReadOnly Property DockPanel_DockLeftPortion_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_DockLeftPortion_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Specifies the Config file to be imported to apply the skin.
        '''</summary>
        Friend ReadOnly Property DockPanel_DockPanelSkin() As String
            Get
                Return ResourceManager.GetString("DockPanel_DockPanelSkin", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the portion of the dimension of the docking area to be used as the right dock area.
        '''</summary>
        Friend ReadOnly Property DockPanel_DockRightPortion_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_DockRightPortion_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the portion of the dimension of the docking area to be used as the top dock area.
        '''</summary>
        Friend ReadOnly Property DockPanel_DockTopPortion_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_DockTopPortion_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the document style for document windows to be docked in.
        '''</summary>
        Friend ReadOnly Property DockPanel_DocumentStyle_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_DocumentStyle_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates the location of the document tab strip.
        '''</summary>
        Friend ReadOnly Property DockPanel_DocumentTabStripLocation() As String
            Get
                Return ResourceManager.GetString("DockPanel_DocumentTabStripLocation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to DockPanel has already been initialized.
        '''</summary>
        Friend ReadOnly Property DockPanel_LoadFromXml_AlreadyInitialized() As String
            Get
                Return ResourceManager.GetString("DockPanel_LoadFromXml_AlreadyInitialized", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid format version.
        '''</summary>
        Friend ReadOnly Property DockPanel_LoadFromXml_InvalidFormatVersion() As String
            Get
                Return ResourceManager.GetString("DockPanel_LoadFromXml_InvalidFormatVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Invalid xml format.
        '''</summary>
        Friend ReadOnly Property DockPanel_LoadFromXml_InvalidXmlFormat() As String
            Get
                Return ResourceManager.GetString("DockPanel_LoadFromXml_InvalidXmlFormat", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Value is invalid.
        '''</summary>
        Friend ReadOnly Property DockPanel_ParentForm_Invalid() As String
            Get
                Return ResourceManager.GetString("DockPanel_ParentForm_Invalid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to This XML file is used by DockPanel.SaveAsXml to store the dock panel&apos;s settings.
        '''</summary>
        Friend ReadOnly Property DockPanel_Persistor_XmlFileComment1() As String
            Get
                Return ResourceManager.GetString("DockPanel_Persistor_XmlFileComment1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Please do not alter this file. For more information, please read the DockPanel Suite Help.
        '''</summary>
        Friend ReadOnly Property DockPanel_Persistor_XmlFileComment2() As String
            Get
                Return ResourceManager.GetString("DockPanel_Persistor_XmlFileComment2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates if the content should show the button on the title bar.
        '''</summary>
        Friend ReadOnly Property DockPanel_RightToLeftLayout_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_RightToLeftLayout_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to index must be equal to or greater than zero and less than or equal to Panes.Count.
        '''</summary>
        Friend ReadOnly Property DockPanel_SetPaneIndex_InvalidIndex() As String
            Get
                Return ResourceManager.GetString("DockPanel_SetPaneIndex_InvalidIndex", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Pane must belong to DockPanel.
        '''</summary>
        Friend ReadOnly Property DockPanel_SetPaneIndex_InvalidPane() As String
            Get
                Return ResourceManager.GetString("DockPanel_SetPaneIndex_InvalidPane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Indicates if the content should show the icon in the document window.
        '''</summary>
        Friend ReadOnly Property DockPanel_ShowDocumentIcon_Description() As String
            Get
                Return ResourceManager.GetString("DockPanel_ShowDocumentIcon_Description", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Close.
        '''</summary>
        Friend ReadOnly Property DockPaneStrip_ToolTipClose() As String
            Get
                Return ResourceManager.GetString("DockPaneStrip_ToolTipClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Windows....
        '''</summary>
        Friend ReadOnly Property DockPaneStrip_ToolTipWindowList() As String
            Get
                Return ResourceManager.GetString("DockPaneStrip_ToolTipWindowList", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property First() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("First", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to dockPanel cannot be null.
        '''</summary>
        Friend ReadOnly Property FloatWindow_Constructor_NullDockPanel() As String
            Get
                Return ResourceManager.GetString("FloatWindow_Constructor_NullDockPanel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to index must be equal to or greater than zero and less than or equal to Panes.Count.
        '''</summary>
        Friend ReadOnly Property FloatWindow_SetPaneIndex_InvalidIndex() As String
            Get
                Return ResourceManager.GetString("FloatWindow_SetPaneIndex_InvalidIndex", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Pane must be nested-child of this DockWindow.
        '''</summary>
        Friend ReadOnly Property FloatWindow_SetPaneIndex_InvalidPane() As String
            Get
                Return ResourceManager.GetString("FloatWindow_SetPaneIndex_InvalidPane", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property granite_tile_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("granite_tile_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property granite_tile_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("granite_tile_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gravel_embedded_concrete_disp_4k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("gravel_embedded_concrete_disp_4k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property green_metal_rust_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("green_metal_rust_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property green_metal_rust_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("green_metal_rust_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property help() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to pane must belong to the same DockPanel as the dragging DockContent.
        '''</summary>
        Friend ReadOnly Property IDockDragSource_DockTo_InvalidPanel() As String
            Get
                Return ResourceManager.GetString("IDockDragSource_DockTo_InvalidPanel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Last() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Last", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 430 core
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''
        '''in vec4 color_fs;
        '''layout( location=0 )out vec4 color_frag;
        '''
        '''void main()
        '''{
        '''    color_frag = color_fs;
        '''}.
        '''</summary>
        Friend ReadOnly Property Lightps() As String
            Get
                Return ResourceManager.GetString("Lightps", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 430 core
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''
        '''uniform mat4 modelMatrix;
        '''uniform mat4 viewMatrix;
        '''uniform mat4 projectionMatrix;
        '''uniform mat4 modelJoinMatrix;
        '''uniform vec4 color;
        '''
        '''layout( location=0 )in vec4 in_Position;
        '''out vec4 color_fs;
        '''void main(void) {
        '''    color_fs = color;
        '''    gl_Position = projectionMatrix*viewMatrix* modelMatrix * modelJoinMatrix * in_Position;
        '''}.
        '''</summary>
        Friend ReadOnly Property Lightvs() As String
            Get
                Return ResourceManager.GetString("Lightvs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property metal_grate_rusty_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("metal_grate_rusty_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property metal_grate_rusty_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("metal_grate_rusty_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property metal_plate_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("metal_plate_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property metal_plate_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("metal_plate_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property miCheckBox16() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("miCheckBox16", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property miPan4() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("miPan4", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property miRefreshWindow() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("miRefreshWindow", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property msEditDelete20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msEditDelete20", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property msFileCapturePicture20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msFileCapturePicture20", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property msFileCreateReport20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msFileCreateReport20", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property msFileExportMDB20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msFileExportMDB20", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property msFileExportXLS20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msFileExportXLS20", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property msFilePrintGraphics20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msFilePrintGraphics20", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property msFileSave20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msFileSave20", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property msMovePointsLinesAreas16() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msMovePointsLinesAreas16", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property msOptionsShowModelExplorer20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msOptionsShowModelExplorer20", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property msViewPreviousZoom20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("msViewPreviousZoom20", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property painted_concrete_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("painted_concrete_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property painted_concrete_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("painted_concrete_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Previous() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Previous", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rough_concrete_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rough_concrete_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rough_concrete_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rough_concrete_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rusty_metal_grid_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rusty_metal_grid_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property rusty_metal_grid_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("rusty_metal_grid_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property Shader() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("Shader", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slab_tiles_diff_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("slab_tiles_diff_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property slab_tiles_nor_dx_2k() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("slab_tiles_nor_dx_2k", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Steel() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Steel", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Stone_Texture_diff() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stone_Texture_diff", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Stone_Texture_nor() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Stone_Texture_nor", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TextureBrick() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TextureBrick", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TextureMap1() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TextureMap1", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 430 core
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''
        '''in vec4 color_fs;
        '''layout( location=0 )out vec4 color_frag;
        '''uniform mat4 modelMatrix;
        '''uniform mat4 viewMatrix;
        '''
        '''uniform mat4 projectionMatrix;
        '''uniform mat4 modelJoinMatrix;
        '''
        '''void main()
        '''{
        '''    color_frag = color_fs;
        '''}.
        '''</summary>
        Friend ReadOnly Property Textureps() As String
            Get
                Return ResourceManager.GetString("Textureps", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to #version 430 core
        '''#extension GL_ARB_explicit_attrib_location : enable
        '''
        '''uniform mat4 modelMatrix;
        '''uniform mat4 viewMatrix;
        '''uniform mat4 projectionMatrix;
        '''uniform mat4 modelJoinMatrix;
        '''uniform vec4 color;
        '''
        '''layout( location=0 )in vec4 in_Position;
        '''layout( location=1 )in vec3 in_Normal;
        '''layout( location=2 )in vec2 inUV;
        '''out vec4 color_fs;
        '''void main(void) {
        '''    color_fs = color;
        '''    gl_Position = projectionMatrix*viewMatrix* modelMatrix * modelJoinMatrix * in_Position;
        '''}.
        '''</summary>
        Friend ReadOnly Property Texturevs() As String
            Get
                Return ResourceManager.GetString("Texturevs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tiDown() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tiDown", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tiDown16() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tiDown16", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tiUp() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tiUp", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tiUp16() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tiUp16", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ts3D() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ts3D", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsAdd() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsAdd", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsAddCopy() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsAddCopy", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsApply() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsApply", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsApplyAdd() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsApplyAdd", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsApplyDelete() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsApplyDelete", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsApplyReplace() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsApplyReplace", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsAutoRenameStories() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsAutoRenameStories", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsBlank() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsBlank", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsCalculationForm() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsCalculationForm", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsClearSelection() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsClearSelection", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsCollapseAll() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsCollapseAll", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsConcreteMomentFrame() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsConcreteMomentFrame", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsConcreteShearWall() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsConcreteShearWall", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsConvertToUserDefined() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsConvertToUserDefined", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsDefault3DView() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsDefault3DView", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsDelete16() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsDelete16", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsDeleteStory() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsDeleteStory", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsDeselect() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsDeselect", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsDivideStory() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsDivideStory", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsElevation() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsElevation", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsExpandAll() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsExpandAll", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsExpandCollapse() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsExpandCollapse", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsExport() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsExport", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsForcesStresses() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsForcesStresses", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsFormDelete() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsFormDelete", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsGetPreviousSelection() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsGetPreviousSelection", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsGridOnly() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsGridOnly", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsImport() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsImport", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsInfo() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsInfo", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsInfo20() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsInfo20", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsInsertStory() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsInsertStory", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsMoveDown() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsMoveDown", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsMoveLeft() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsMoveLeft", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsMoveRight() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsMoveRight", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsMoveUp() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsMoveUp", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsNamedDisplay() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsNamedDisplay", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsNamedUnitsSets() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsNamedUnitsSets", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsOpen16() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsOpen16", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsPlan() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsPlan", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsQuickLines() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsQuickLines", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsQuickUnitsSets() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsQuickUnitsSets", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsResetCurrentChanges() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsResetCurrentChanges", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsResetFormToDefaultLayout() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsResetFormToDefaultLayout", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsResetToDefaults() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsResetToDefaults", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsSave16() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsSave16", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsSaveAs16() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsSaveAs16", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsSelect() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsSelect", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsShowAllX() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsShowAllX", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsShowAllY() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsShowAllY", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsShowAllZ() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsShowAllZ", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsShowDefinitionForm() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsShowDefinitionForm", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsShowDeformedShape() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsShowDeformedShape", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsSort() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsSort", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsSteelBracedFrame() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsSteelBracedFrame", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsSteelMomentFrame() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsSteelMomentFrame", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsTable() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsTable", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsUndeformedShape() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsUndeformedShape", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsUnits() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsUnits", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsViewFile() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsViewFile", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsXY() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsXY", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsXZ() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsXZ", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tsYZ() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tsYZ", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Wall() As Global.System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Wall", resourceCulture)
                Return CType(obj,Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
