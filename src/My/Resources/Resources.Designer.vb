Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("_PC__Face_Converter.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property _2015mouthHi() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("_2015mouthHi", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property _2015oral_win32() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("_2015oral_win32", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property eye_color_sub() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("eye_color_sub", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property eye_normal() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("eye_normal", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property eye_occlusion() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("eye_occlusion", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property eye_specular_roughness() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("eye_specular_roughness", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property eye_translucent_height() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("eye_translucent_height", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property eye_view_reflection() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("eye_view_reflection", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property face() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("face", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property face_edithair() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("face_edithair", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property face_normal() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("face_normal", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ps_2_sceProcessDepthVarying_sceProcessFaceMorphVarying_sceSetTangents_sceDropTangents_sceNrmZwithXY_sceNrmZwithNone_scePosintargetAnimNone_scePosintargetAnim_sceMeshProcessing_sceMeshProcessingDrMoveView_sceMeshProcessingNoboneDefault_sceProcessNoboneNoMorph_scedefIBL_scedefIBLR_scedefInvRGB_scedefUseCubemap_sceReverse_scecubeHDRNorm_sceSplitCubeMapFace_scefastEnvironmentMap_sceUseEnvMapParam_scePreintegratedSkin_sceUseIndirectSpOcc_sceUseRefractionString_sceUseBackgroundBlurStrin [rest of string was truncated]&quot;;.
        '''</summary>
        Friend ReadOnly Property face1() As String
            Get
                Return ResourceManager.GetString("face1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property hair() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("hair", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property mouthHi() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("mouthHi", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property oral_win32() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("oral_win32", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
    End Module
End Namespace
