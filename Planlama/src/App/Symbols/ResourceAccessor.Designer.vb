Option Strict On
Option Explicit On

Namespace App.Symbols

    '''<summary>
    '''  Yerelleştirilmiş dizeleri vb.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module ResourceAccessor

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Bu sınıf tarafından kullanılan önbelleğe alınmış ResourceManager örneğini döndürür.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property Manager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Planlama.Resources", GetType(ResourceAccessor).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Tüm kaynak aramalarını, geçerli iş parçacığının CultureInfo özelliği kullanarak
        '''  geçersiz kılar.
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
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image001() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key001(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image002() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key002(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image003() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key003(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image004() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key004(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image005() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key005(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image006() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key006(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image007() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key007(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Text008() As String
            Get
                Return Manager.GetString(Localization.UiStrings.Key008(), resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Text009() As String
            Get
                Return Manager.GetString(Localization.UiStrings.Key009(), resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Text010() As String
            Get
                Return Manager.GetString(Localization.UiStrings.Key010(), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image011() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key011(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image012() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key012(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image013() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key013(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image014() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key014(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image015() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key015(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image016() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key016(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image017() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key017(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image018() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key018(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image019() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key019(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image020() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key020(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image021() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key021(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image022() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key022(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image023() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key023(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image024() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key024(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image025() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key025(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image026() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key026(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image027() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key027(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image028() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key028(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image029() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key029(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image030() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key030(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image031() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key031(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image032() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key032(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image033() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key033(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image034() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key034(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image035() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key035(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image036() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key036(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image037() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key037(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image038() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key038(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image039() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key039(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image040() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key040(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image041() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key041(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image042() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key042(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image043() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key043(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image044() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key044(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image045() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key045(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image046() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key046(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image047() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key047(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image048() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key048(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image049() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key049(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image050() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key050(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image051() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key051(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image052() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key052(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image053() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key053(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image054() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key054(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image055() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key055(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image056() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key056(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Text057() As String
            Get
                Return Manager.GetString(Localization.UiStrings.Key057(), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image058() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key058(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image059() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key059(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image060() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key060(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image061() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key061(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image062() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key062(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image063() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key063(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image064() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key064(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image065() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key065(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Text066() As String
            Get
                Return Manager.GetString(Localization.UiStrings.Key066(), resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image067() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key067(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image068() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key068(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image069() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key069(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image070() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key070(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image071() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key071(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image072() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key072(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image073() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key073(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image074() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key074(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image075() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key075(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image076() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key076(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image077() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key077(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image078() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key078(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image079() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key079(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image080() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key080(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image081() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key081(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image082() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key082(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image083() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key083(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image084() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key084(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image085() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key085(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image086() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key086(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image087() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key087(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image088() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key088(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image089() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key089(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image090() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key090(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image091() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key091(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image092() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key092(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image093() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key093(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image094() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key094(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image095() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key095(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image096() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key096(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image097() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key097(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image098() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key098(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image099() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key099(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key100(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key101(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image102() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key102(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image103() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key103(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image104() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key104(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image105() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key105(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image106() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key106(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image107() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key107(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image108() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key108(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image109() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key109(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key110(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key111(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image112() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key112(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image113() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key113(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image114() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key114(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image115() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key115(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image116() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key116(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image117() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key117(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image118() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key118(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image119() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key119(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key120(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image121() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key121(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image122() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key122(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image123() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key123(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image124() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key124(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image125() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key125(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image126() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key126(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image127() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key127(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key128(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image129() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key129(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image130() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key130(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image131() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key131(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image132() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key132(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image133() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key133(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image134() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key134(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image135() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key135(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image136() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key136(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image137() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key137(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image138() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key138(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image139() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key139(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image140() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key140(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image141() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key141(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image142() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key142(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image143() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key143(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image144() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key144(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image145() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key145(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image146() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key146(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image147() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key147(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image148() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key148(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image149() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key149(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image150() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key150(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  System.Drawing.Bitmap türünde yerelleştirilmiş bir kaynağı döndürür.
        '''</summary>
        Friend ReadOnly Property Image151() As System.Drawing.Bitmap
            Get
                Dim obj As Object = Manager.GetObject(Localization.UiStrings.Key151(), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
