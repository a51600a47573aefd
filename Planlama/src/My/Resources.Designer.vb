Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Planlama.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized string similar to FormNoktaBul_TextBox1_Name.
        '''</summary>
        Friend ReadOnly Property FormNoktaBul_TextBox1_Name() As String
            Get
                Return ResourceManager.GetString("FormNoktaBul_TextBox1_Name", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to FormNoktaBul_ListView1_Name.
        '''</summary>
        Friend ReadOnly Property FormNoktaBul_ListView1_Name() As String
            Get
                Return ResourceManager.GetString("FormNoktaBul_ListView1_Name", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to FormNokta_Baslik.
        '''</summary>
        Friend ReadOnly Property FormNokta_Baslik() As String
            Get
                Return ResourceManager.GetString("FormNokta_Baslik", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to FormNoktaBul_ColumnHeader2_Text.
        '''</summary>
        Friend ReadOnly Property FormNoktaBul_ColumnHeader2_Text() As String
            Get
                Return ResourceManager.GetString("FormNoktaBul_ColumnHeader2_Text", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to FormNoktaBul_ColumnHeader3_Text.
        '''</summary>
        Friend ReadOnly Property FormNoktaBul_ColumnHeader3_Text() As String
            Get
                Return ResourceManager.GetString("FormNoktaBul_ColumnHeader3_Text", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to FormNoktaBul_ColumnHeader4_Text.
        '''</summary>
        Friend ReadOnly Property FormNoktaBul_ColumnHeader4_Text() As String
            Get
                Return ResourceManager.GetString("FormNoktaBul_ColumnHeader4_Text", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to FormNoktaBul_Name.
        '''</summary>
        Friend ReadOnly Property FormNoktaBul_Name() As String
            Get
                Return ResourceManager.GetString("FormNoktaBul_Name", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to FormNoktaBul_Text.
        '''</summary>
        Friend ReadOnly Property FormNoktaBul_Text() As String
            Get
                Return ResourceManager.GetString("FormNoktaBul_Text", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to sen_Class.
        '''</summary>
        Friend ReadOnly Property sen_Class() As String
            Get
                Return ResourceManager.GetString("sen_Class", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Senkronizasyontakim.
        '''</summary>
        Friend ReadOnly Property Senkronizasyontakim() As String
            Get
                Return ResourceManager.GetString("Senkronizasyontakim", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Image026() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Image026", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to iletkentertibi.
        '''</summary>
        Friend ReadOnly Property iletkentertibi() As String
            Get
                Return ResourceManager.GetString("iletkentertibi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to MalzemeSecimi.
        '''</summary>
        Friend ReadOnly Property MalzemeSecimi() As String
            Get
                Return ResourceManager.GetString("MalzemeSecimi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to None.
        '''</summary>
        Friend ReadOnly Property None() As String
            Get
                Return ResourceManager.GetString("None", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Cebri.
        '''</summary>
        Friend ReadOnly Property Cebri() As String
            Get
                Return ResourceManager.GetString("Cebri", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Asma.
        '''</summary>
        Friend ReadOnly Property Asma() As String
            Get
                Return ResourceManager.GetString("Asma", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to settings.
        '''</summary>
        Friend ReadOnly Property settings() As String
            Get
                Return ResourceManager.GetString("settings", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ayarlar.
        '''</summary>
        Friend ReadOnly Property ayarlar() As String
            Get
                Return ResourceManager.GetString("ayarlar", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to sebeketuru.
        '''</summary>
        Friend ReadOnly Property sebeketuru() As String
            Get
                Return ResourceManager.GetString("sebeketuru", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dosemesekli.
        '''</summary>
        Friend ReadOnly Property dosemesekli() As String
            Get
                Return ResourceManager.GetString("dosemesekli", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to iletkentipi.
        '''</summary>
        Friend ReadOnly Property iletkentipi() As String
            Get
                Return ResourceManager.GetString("iletkentipi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to semicolon.
        '''</summary>
        Friend ReadOnly Property semicolon() As String
            Get
                Return ResourceManager.GetString("semicolon", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to toprak_ayrac.
        '''</summary>
        Friend ReadOnly Property toprak_ayrac() As String
            Get
                Return ResourceManager.GetString("toprak_ayrac", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to kesit_ayrac.
        '''</summary>
        Friend ReadOnly Property kesit_ayrac() As String
            Get
                Return ResourceManager.GetString("kesit_ayrac", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to sebeketuru_topraklamali.
        '''</summary>
        Friend ReadOnly Property sebeketuru_topraklamali() As String
            Get
                Return ResourceManager.GetString("sebeketuru_topraklamali", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to topraklama.
        '''</summary>
        Friend ReadOnly Property topraklama() As String
            Get
                Return ResourceManager.GetString("topraklama", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to TranzitHatHatDegisecek.
        '''</summary>
        Friend ReadOnly Property TranzitHatHatDegisecek() As String
            Get
                Return ResourceManager.GetString("TranzitHatHatDegisecek", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to gevsekbag.
        '''</summary>
        Friend ReadOnly Property gevsekbag() As String
            Get
                Return ResourceManager.GetString("gevsekbag", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to anahath.
        '''</summary>
        Friend ReadOnly Property anahath() As String
            Get
                Return ResourceManager.GetString("anahath", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to kilitli.
        '''</summary>
        Friend ReadOnly Property kilitli() As String
            Get
                Return ResourceManager.GetString("kilitli", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to YeralticiAsma.
        '''</summary>
        Friend ReadOnly Property YeralticiAsma() As String
            Get
                Return ResourceManager.GetString("YeralticiAsma", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to elleveyigeridatmadurumu.
        '''</summary>
        Friend ReadOnly Property elleveyigeridatmadurumu() As String
            Get
                Return ResourceManager.GetString("elleveyigeridatmadurumu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to topraklama_key_seperator.
        '''</summary>
        Friend ReadOnly Property topraklama_key_seperator() As String
            Get
                Return ResourceManager.GetString("topraklama_key_seperator", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ayarlar_topraklama.
        '''</summary>
        Friend ReadOnly Property ayarlar_topraklama() As String
            Get
                Return ResourceManager.GetString("ayarlar_topraklama", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
