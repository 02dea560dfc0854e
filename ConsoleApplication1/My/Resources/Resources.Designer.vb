Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ConsoleApplication1.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property appuiplan_bas() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("appuiplan_bas", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property appuiplan_haut() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("appuiplan_haut", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property encastrement_ext() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("encastrement_ext", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property encastrement_int() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("encastrement_int", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property gliss_ext() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("gliss_ext", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property gliss_int() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("gliss_int", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property helico_ext() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("helico_ext", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property helico_int() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("helico_int", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property linann_ext() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("linann_ext", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property linann_int() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("linann_int", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property linrect_int() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("linrect_int", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property linrect_plan() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("linrect_plan", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property nil() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("nil", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property pivot_ext() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("pivot_ext", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property pivot_int() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("pivot_int", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property pivotgliss_ext() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("pivotgliss_ext", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property pivotgliss_int() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("pivotgliss_int", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property point_lie() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("point_lie", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ponct_int() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ponct_int", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property ponct_plan() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("ponct_plan", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property rotule_ext() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rotule_ext", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property rotule_int() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rotule_int", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property rotuledoigt_ext() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rotuledoigt_ext", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property rotuledoigt_int() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("rotuledoigt_int", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property

        Friend ReadOnly Property tige() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("tige", resourceCulture)
                Return CType(obj, Byte())
            End Get
        End Property
    End Module
End Namespace
