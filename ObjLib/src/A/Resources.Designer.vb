Option Strict On
Option Explicit On

Imports ObjLib
Namespace Global.A

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ObjLib.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property _19() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_19", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _318() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("_318", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6330() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6330", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _19a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_19a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6332() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6332", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_633b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_633b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6334() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6334", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6333() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6333", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6336() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6336", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6335() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6335", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6338() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6338", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6337() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6337", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6339() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6339", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_633a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_633a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_633d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_633d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_633c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_633c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_633f() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_633f", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_633e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_633e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6341() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6341", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6340() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6340", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6342() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6342", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6343() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6343", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6344() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6344", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6342a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6342a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6345() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6345", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6342b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6342b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6346() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6346", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6342c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6342c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6347() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6347", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6342d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6342d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6348() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6348", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6342e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6342e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6349() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6349", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6342f() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6342f", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6452() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6452", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6453() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6453", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6454() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6454", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6455() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6455", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6456() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6456", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6457() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6457", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634f() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634f", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6458() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6458", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634f2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634f2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6459() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6459", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634f3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634f3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6462() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6462", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634f4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634f4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6463() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6463", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634f5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634f5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6464() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6464", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634f6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634f6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6465() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6465", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634f7() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634f7", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6466() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6466", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634f8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634f8", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6467() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6467", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634f9() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634f9", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6468() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6468", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634fa() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634fa", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6469() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6469", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634fb() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634fb", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_646a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_646a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634fc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634fc", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_646b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_646b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634fd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634fd", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_646c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_646c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634fe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634fe", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_646d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_646d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_634ff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_634ff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_646e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_646e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6350() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6350", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_646f() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_646f", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6351() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6351", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6470() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6470", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6352() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6352", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_647a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_647a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6353() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6353", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_647b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_647b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6354() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6354", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_647d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_647d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RoutingNodeImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ama.amq.aq(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _3191() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("_3191", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property _3192() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("_3192", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property _3193() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("_3193", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property _3194() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject("_3194", resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_647e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_647e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6355() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6355", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_647f() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_647f", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6356() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6356", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6480() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6480", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6357() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6357", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6481() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6481", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6358() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6358", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6482() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6482", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6359() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6359", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_6483() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_6483", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_635a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_635a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_646612() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_646612", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_646600() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_646600", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_646613() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_646613", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_38478() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_38478", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property add_routing_node_on_nhn_646614() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("add_routing_node_on_nhn_646614", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _04() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_04", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _7() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_7", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_8", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _9() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_9", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
