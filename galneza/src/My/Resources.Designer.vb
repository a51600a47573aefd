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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("galneza.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized string similar to mdlScriptstr00459.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr00459() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr00459", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02480.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02480() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02480", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02562.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02562() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02562", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02281.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02281() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02281", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02550.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02550() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02550", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02282.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02282() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02282", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr01235.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr01235() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr01235", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02568.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02568() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02568", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02551.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02551() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02551", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr00570.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr00570() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr00570", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02552.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02552() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02552", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02479.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02479() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02479", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02553.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02553() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02553", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr00460.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr00460() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr00460", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02556.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02556() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02556", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr00572.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr00572() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr00572", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02554.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02554() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02554", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02233.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02233() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02233", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr01219.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr01219() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr01219", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02481.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02481() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02481", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr00614.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr00614() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr00614", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02482.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02482() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02482", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02555.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02555() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02555", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02557.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02557() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02557", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr01116.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr01116() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr01116", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02558.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02558() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02558", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02485.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02485() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02485", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02486.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02486() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02486", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to mdlScriptstr02487.
        '''</summary>
        Friend ReadOnly Property mdlScriptstr02487() As String
            Get
                Return ResourceManager.GetString("mdlScriptstr02487", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to blocklib_MONOFAZE_TRAFO_GRUBU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property blocklib_MONOFAZE_TRAFO_GRUBU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("blocklib_MONOFAZE_TRAFO_GRUBU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_MONOFAZE_TRAFO_ADI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_MONOFAZE_TRAFO_ADI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_MONOFAZE_TRAFO_ADI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to blocklib_TRIFAZE_TRAFO_GRUBU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property blocklib_TRIFAZE_TRAFO_GRUBU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("blocklib_TRIFAZE_TRAFO_GRUBU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_TRIFAZE_TRAFO_ADI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_TRIFAZE_TRAFO_ADI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_TRIFAZE_TRAFO_ADI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to blocklib_AG_SEBEKE_TRAFOSU_GRUBU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property blocklib_AG_SEBEKE_TRAFOSU_GRUBU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("blocklib_AG_SEBEKE_TRAFOSU_GRUBU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_Ag_sebeke_trafosu_siyah_ray_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_Ag_sebeke_trafosu_siyah_ray_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_Ag_sebeke_trafosu_siyah_ray_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ROLE_GRUBU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ROLE_GRUBU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ROLE_GRUBU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ROLE_ADI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ROLE_ADI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ROLE_ADI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ENJEKSIYON_SIGORTALARI_GRUBU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ENJEKSIYON_SIGORTALARI_GRUBU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ENJEKSIYON_SIGORTALARI_GRUBU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to blocklib_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property blocklib_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("blocklib_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_GOLGE_ENJEKSIYON_SIGORTASI_GRUBU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_GOLGE_ENJEKSIYON_SIGORTASI_GRUBU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_GOLGE_ENJEKSIYON_SIGORTASI_GRUBU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to blocklib_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property blocklib_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("blocklib_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_KISA_DEVRELERI_GRUBU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_KISA_DEVRELERI_GRUBU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_KISA_DEVRELERI_GRUBU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_aranan_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_aranan_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_aranan_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_Aery_adi_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_Aery_adi_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_Aery_adi_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to blocklib_HAVAI_HATLAR_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property blocklib_HAVAI_HATLAR_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("blocklib_HAVAI_HATLAR_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_yeni_deger_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_yeni_deger_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_yeni_deger_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_SecilieObjeUzerindeYap_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_SecilieObjeUzerindeYap_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_SecilieObjeUzerindeYap_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_ok_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_ok_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_ok_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_cancel_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_cancel_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_cancel_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_tesis_durumu_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_tesis_durumu_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_tesis_durumu_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_tumu_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_tumu_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_tumu_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_MEVCUT_LAYERINDA_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_MEVCUT_LAYERINDA_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_MEVCUT_LAYERINDA_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_PLANLANAN_LAYERINDAKI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_PLANLANAN_LAYERINDAKI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_PLANLANAN_LAYERINDAKI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_TESISSE_EKLENEN_LAYERINDAKI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_TESISSE_EKLENEN_LAYERINDAKI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_TESISSE_EKLENEN_LAYERINDAKI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_TESISTEN_CIKARILIP_LAYER_TESIS_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_TESISTEN_CIKARILIP_LAYER_TESIS_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_TESISTEN_CIKARILIP_LAYER_TESIS_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_MEVCUT_ADINA_ZATEN_SOKULENLER_LAYER_MEVCUT_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_MEVCUT_ADINA_ZATEN_SOKULENLER_LAYER_MEVCUT_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_MEVCUT_ADINA_ZATEN_SOKULENLER_LAYER_MEVCUT_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_MEVCUT_ADINA_ZATEN_SOKULENLER_LAYER_TESIS_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_MEVCUT_ADINA_ZATEN_SOKULENLER_LAYER_TESIS_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_MEVCUT_ADINA_ZATEN_SOKULENLER_LAYER_TESIS_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_Y01_den_ithal_veya_YG_tesiste_Y00_Y01_bulunan_Y00_altina_al_MEVCUT_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_Y01_den_ithal_veya_YG_tesiste_Y00_Y01_bulunan_Y00_altina_al_MEVCUT_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_Y01_den_ithal_veya_YG_tesiste_Y00_Y01_bulunan_Y00_altina_al_MEVCUT_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_Y01_den_ithal_veya_YG_tesiste_Y00_Y01_bulunan_Y00_altina_al_TESIS_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_Y01_den_ithal_veya_YG_tesiste_Y00_Y01_bulunan_Y00_altina_al_TESIS_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_Y01_den_ithal_veya_YG_tesiste_Y00_Y01_bulunan_Y00_altina_al_TESIS_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_listele_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_listele_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_listele_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_g_47_ana_dag_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_g_47_ana_dag_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_g_47_ana_dag_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_A_1_YALITIM_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_A_1_YALITIM_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_A_1_YALITIM_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_g_57_kisa_tasima_dalı_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_g_57_kisa_tasima_dalı_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_g_57_kisa_tasima_dalı_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_B3_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_B3_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_B3_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_g_67_uzun_tasima_dalı_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_g_67_uzun_tasima_dalı_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_g_67_uzun_tasima_dalı_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_A_3_YALITIM_KESMESI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_A_3_YALITIM_KESMESI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_A_3_YALITIM_KESMESI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_B2_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_B2_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_B2_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_B1_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_B1_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_B1_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_B4_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_B4_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_B4_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_C_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_C_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_C_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_D_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_D_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_D_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to blocklib_E_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property blocklib_E_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("blocklib_E_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_F_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_F_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_F_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_diger_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_diger_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_diger_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_eski_deger_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_eski_deger_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_eski_deger_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_Sec_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_Sec_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_Sec_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_cinsi_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_cinsi_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_cinsi_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_1_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_1_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_1_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_2_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_2_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_2_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_3_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_3_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_3_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_4_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_4_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_4_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_5_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_5_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_5_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_6_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_6_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_6_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_7_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_7_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_7_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_8_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_8_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_8_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_9_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_9_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_9_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_10_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_10_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_10_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_direk_cinsi_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_direk_cinsi_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_direk_cinsi_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_KATSIZ_KATLI_DIREK_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_KATSIZ_KATLI_DIREK_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_KATSIZ_KATLI_DIREK_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_GENEL_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_GENEL_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_GENEL_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_OZEL_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_OZEL_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_OZEL_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_GENEL_OZELLIKLER_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_GENEL_OZELLIKLER_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_GENEL_OZELLIKLER_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_kilitlileri_etkile_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_kilitlileri_etkile_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_kilitlileri_etkile_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_toplu_degistirme_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_toplu_degistirme_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_toplu_degistirme_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_TUMUNDE_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_TUMUNDE_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_TUMUNDE_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_AG_A_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_AG_A_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_AG_A_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_AG_B_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_AG_B_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_AG_B_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_AG_C_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_AG_C_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_AG_C_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_AG_D_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_AG_D_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_AG_D_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_OG_A_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_OG_A_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_OG_A_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_OG_B_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_OG_B_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_OG_B_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_OG_C_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_OG_C_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_OG_C_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_MEVCUT_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_MEVCUT_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_MEVCUT_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_PLAN_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_PLAN_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_PLAN_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ILAVE_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ILAVE_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ILAVE_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_TESIS_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_TESIS_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_TESIS_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_KONTROL_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_KONTROL_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_KONTROL_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_IPTAL_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_IPTAL_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_IPTAL_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SOKULEN_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SOKULEN_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SOKULEN_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_GENEL_GRUP_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_GENEL_GRUP_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_GENEL_GRUP_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_GENEL_ONEK_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_GENEL_ONEK_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_GENEL_ONEK_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_MUTLAK_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_MUTLAK_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_MUTLAK_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_T_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_T_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_T_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_MEVCUT_ALT_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_MEVCUT_ALT_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_MEVCUT_ALT_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_PLAN_ALT_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_PLAN_ALT_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_PLAN_ALT_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_OZEL_GRUP_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_OZEL_GRUP_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_OZEL_GRUP_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_OZEL_KAPSAM_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_OZEL_KAPSAM_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_OZEL_KAPSAM_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_DIREKTIPLERI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_DIREKTIPLERI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_DIREKTIPLERI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_DIREKTIPLERI_ONEK_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_DIREKTIPLERI_ONEK_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_DIREKTIPLERI_ONEK_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_DIREK_GRUBU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_DIREK_GRUBU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_DIREK_GRUBU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_DIREK_ONEK_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_DIREK_ONEK_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_DIREK_ONEK_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_KATLI_DIREK_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_KATLI_DIREK_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_KATLI_DIREK_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_DIREK_ATTACH_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_DIREK_ATTACH_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_DIREK_ATTACH_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SOKME_HATTI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SOKME_HATTI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SOKME_HATTI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_PLANLANAN_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_PLANLANAN_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_PLANLANAN_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_NH_SIGORTA_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_NH_SIGORTA_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_NH_SIGORTA_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_MEVCUT_KATMAN_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_MEVCUT_KATMAN_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_MEVCUT_KATMAN_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_IZCI_GRUBU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_IZCI_GRUBU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_IZCI_GRUBU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_AK_SEBEKE_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_AK_SEBEKE_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_AK_SEBEKE_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_KISA_DEVRE_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_KISA_DEVRE_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_KISA_DEVRE_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_MEVCUT_ADI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_MEVCUT_ADI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_MEVCUT_ADI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_GENEL_ATTR_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_GENEL_ATTR_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_GENEL_ATTR_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_trafo_modul_listeleri_ForModel_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_trafo_modul_listeleri_ForModel_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_trafo_modul_listeleri_ForModel_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_trafo_modul_listeleri_ForModel__ON_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_trafo_modul_listeleri_ForModel__ON_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_trafo_modul_listeleri_ForModel__ON_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_TRAFO_GRUBU_MODUL_LISTESI_TIPI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_TRAFO_GRUBU_MODUL_LISTESI_TIPI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_TRAFO_GRUBU_MODUL_LISTESI_TIPI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_TEISIS_DURUMU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_TEISIS_DURUMU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_TEISIS_DURUMU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_A_ANAYOL_DONUSUM_GUCU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_A_ANAYOL_DONUSUM_GUCU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_A_ANAYOL_DONUSUM_GUCU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_TRAFO_ekli_modul_list_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_TRAFO_ekli_modul_list_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_TRAFO_ekli_modul_list_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_AG_SEBEKE_TRAFOSU_ADI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_AG_SEBEKE_TRAFOSU_ADI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_AG_SEBEKE_TRAFOSU_ADI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_NH_ENJEKSIYON_SIGORTASI_ADI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SECENEK_KATLI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SECENEK_KATLI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SECENEK_KATLI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_AYNI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_AYNI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_AYNI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ANDIREK_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ANDIREK_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ANDIREK_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ADYNAMO_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ADYNAMO_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ADYNAMO_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_AKISK_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_AKISK_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_AKISK_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_AKISKA_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_AKISKA_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_AKISKA_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_AKISKE_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_AKISKE_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_AKISKE_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_KATLI_DIREK_GRUBU_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_KATLI_DIREK_GRUBU_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_KATLI_DIREK_GRUBU_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_KATLI_DIREK_GRUBU_ASK_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_KATLI_DIREK_GRUBU_ASK_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_KATLI_DIREK_GRUBU_ASK_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_GECMISTEN_AL_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_GECMISTEN_AL_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_GECMISTEN_AL_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_TIP_1_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_TIP_1_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_TIP_1_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_TIP_2_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_TIP_2_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_TIP_2_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_IZCI_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_IZCI_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_IZCI_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_PM_1_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_PM_1_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_PM_1_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_XT_TK2_TM2_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_XT_TK2_TM2_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_XT_TK2_TM2_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_PM_3_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_PM_3_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_PM_3_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_XT_TK2_TM2_3_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_XT_TK2_TM2_3_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_XT_TK2_TM2_3_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_PM_4_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_PM_4_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_PM_4_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_MONOFAZE_TRAFO_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_MONOFAZE_TRAFO_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_MONOFAZE_TRAFO_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_OZEL_ZAMANLI_PREDICTIVEForSearchModifyIletken.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_OZEL_ZAMANLI_PREDICTIVEForSearchModifyIletken() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_OZEL_ZAMANLI_PREDICTIVEForSearchModifyIletken", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to dorvalix_lib_OZEL_SURELI_PREDICTIVEForSearchModifyIletken.
        '''</summary>
        Friend ReadOnly Property dorvalix_lib_OZEL_SURELI_PREDICTIVEForSearchModifyIletken() As String
            Get
                Return ResourceManager.GetString("dorvalix_lib_OZEL_SURELI_PREDICTIVEForSearchModifyIletken", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_PLANLANAN_PREDICTIVEForSearchModifyIletken.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_PLANLANAN_PREDICTIVEForSearchModifyIletken() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_PLANLANAN_PREDICTIVEForSearchModifyIletken", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_EK_MESAFELI_ARMATUR_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_EK_MESAFELI_ARMATUR_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_EK_MESAFELI_ARMATUR_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_1_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_1_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_1_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_2_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_2_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_2_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_3_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_3_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_3_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_4_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_4_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_4_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_5_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_5_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_5_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_6_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_6_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_6_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_7_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_7_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_7_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_8_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_8_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_8_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_9_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_9_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_9_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_10_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_10_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_10_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_11_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_11_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_11_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_12_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_12_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_12_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_13_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_13_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_13_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_14_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_14_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_14_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_15_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_15_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_15_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_16_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_16_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_16_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_17_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_17_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_17_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_18_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_18_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_18_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_19_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_19_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_19_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_20_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_20_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_20_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_21_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_21_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_21_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_22_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_22_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_22_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_23_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_23_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_23_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_ARMATUR_24_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_ARMATUR_24_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_ARMATUR_24_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_BRKTA_S_BR_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_BRKTA_S_BR_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_BRKTA_S_BR_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_BRKTA_KUCUK_S_BR_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_BRKTA_KUCUK_S_BR_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_BRKTA_KUCUK_S_BR_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SPACEAF_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SPACEAF_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SPACEAF_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DORVALIX_LIB_SPACEAF_s_PREDICTIVE.
        '''</summary>
        Friend ReadOnly Property DORVALIX_LIB_SPACEAF_s_PREDICTIVE() As String
            Get
                Return ResourceManager.GetString("DORVALIX_LIB_SPACEAF_s_PREDICTIVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DocMemberA.
        '''</summary>
        Friend ReadOnly Property DocMemberA() As String
            Get
                Return ResourceManager.GetString("DocMemberA", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to DocMemberB.
        '''</summary>
        Friend ReadOnly Property DocMemberB() As String
            Get
                Return ResourceManager.GetString("DocMemberB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to LayersMember.
        '''</summary>
        Friend ReadOnly Property LayersMember() As String
            Get
                Return ResourceManager.GetString("LayersMember", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to METRAJCİZGİSİLEAYNIATTRIBUTE.
        '''</summary>
        Friend ReadOnly Property METRAJCİZGİSİLEAYNIATTRIBUTE() As String
            Get
                Return ResourceManager.GetString("METRAJCİZGİSİLEAYNIATTRIBUTE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bos.
        '''</summary>
        Friend ReadOnly Property Bos() As String
            Get
                Return ResourceManager.GetString("Bos", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Bitir.
        '''</summary>
        Friend ReadOnly Property Bitir() As String
            Get
                Return ResourceManager.GetString("Bitir", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to MainFormMember.
        '''</summary>
        Friend ReadOnly Property MainFormMember() As String
            Get
                Return ResourceManager.GetString("MainFormMember", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ReadLineAttrMember.
        '''</summary>
        Friend ReadOnly Property ReadLineAttrMember() As String
            Get
                Return ResourceManager.GetString("ReadLineAttrMember", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to KesitTag_MetrajiStringi.
        '''</summary>
        Friend ReadOnly Property KesitTag_MetrajiStringi() As String
            Get
                Return ResourceManager.GetString("KesitTag_MetrajiStringi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to KesitTagi.
        '''</summary>
        Friend ReadOnly Property KesitTagi() As String
            Get
                Return ResourceManager.GetString("KesitTagi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Yapıalnı.
        '''</summary>
        Friend ReadOnly Property Yapıalnı() As String
            Get
                Return ResourceManager.GetString("Yapıalnı", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Kesitsahibi.
        '''</summary>
        Friend ReadOnly Property Kesitsahibi() As String
            Get
                Return ResourceManager.GetString("Kesitsahibi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Cizgi.
        '''</summary>
        Friend ReadOnly Property Cizgi() As String
            Get
                Return ResourceManager.GetString("Cizgi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to VE.
        '''</summary>
        Friend ReadOnly Property VE() As String
            Get
                Return ResourceManager.GetString("VE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to HucreAyrac.
        '''</summary>
        Friend ReadOnly Property HucreAyrac() As String
            Get
                Return ResourceManager.GetString("HucreAyrac", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to BaslikAyrac.
        '''</summary>
        Friend ReadOnly Property BaslikAyrac() As String
            Get
                Return ResourceManager.GetString("BaslikAyrac", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to TBodyStart.
        '''</summary>
        Friend ReadOnly Property TBodyStart() As String
            Get
                Return ResourceManager.GetString("TBodyStart", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to TBodyMid.
        '''</summary>
        Friend ReadOnly Property TBodyMid() As String
            Get
                Return ResourceManager.GetString("TBodyMid", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to TBodyTdSat.
        '''</summary>
        Friend ReadOnly Property TBodyTdSat() As String
            Get
                Return ResourceManager.GetString("TBodyTdSat", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to TliMid.
        '''</summary>
        Friend ReadOnly Property TliMid() As String
            Get
                Return ResourceManager.GetString("TliMid", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to TfootMid.
        '''</summary>
        Friend ReadOnly Property TfootMid() As String
            Get
                Return ResourceManager.GetString("TfootMid", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to EXCELLBekleme.
        '''</summary>
        Friend ReadOnly Property EXCELLBekleme() As String
            Get
                Return ResourceManager.GetString("EXCELLBekleme", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberA.
        '''</summary>
        Friend ReadOnly Property ExcelMemberA() As String
            Get
                Return ResourceManager.GetString("ExcelMemberA", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberB.
        '''</summary>
        Friend ReadOnly Property ExcelMemberB() As String
            Get
                Return ResourceManager.GetString("ExcelMemberB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberC.
        '''</summary>
        Friend ReadOnly Property ExcelMemberC() As String
            Get
                Return ResourceManager.GetString("ExcelMemberC", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberD.
        '''</summary>
        Friend ReadOnly Property ExcelMemberD() As String
            Get
                Return ResourceManager.GetString("ExcelMemberD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberE.
        '''</summary>
        Friend ReadOnly Property ExcelMemberE() As String
            Get
                Return ResourceManager.GetString("ExcelMemberE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberF.
        '''</summary>
        Friend ReadOnly Property ExcelMemberF() As String
            Get
                Return ResourceManager.GetString("ExcelMemberF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberG.
        '''</summary>
        Friend ReadOnly Property ExcelMemberG() As String
            Get
                Return ResourceManager.GetString("ExcelMemberG", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to METRAJTAKİP.
        '''</summary>
        Friend ReadOnly Property METRAJTAKİP() As String
            Get
                Return ResourceManager.GetString("METRAJTAKİP", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberH.
        '''</summary>
        Friend ReadOnly Property ExcelMemberH() As String
            Get
                Return ResourceManager.GetString("ExcelMemberH", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberI.
        '''</summary>
        Friend ReadOnly Property ExcelMemberI() As String
            Get
                Return ResourceManager.GetString("ExcelMemberI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberJ.
        '''</summary>
        Friend ReadOnly Property ExcelMemberJ() As String
            Get
                Return ResourceManager.GetString("ExcelMemberJ", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberK.
        '''</summary>
        Friend ReadOnly Property ExcelMemberK() As String
            Get
                Return ResourceManager.GetString("ExcelMemberK", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ExcelMemberL.
        '''</summary>
        Friend ReadOnly Property ExcelMemberL() As String
            Get
                Return ResourceManager.GetString("ExcelMemberL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to METRAJBLOKULAMAALANI.
        '''</summary>
        Friend ReadOnly Property METRAJBLOKULAMAALANI() As String
            Get
                Return ResourceManager.GetString("METRAJBLOKULAMAALANI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to BLOKTAGKAYITISMİ.
        '''</summary>
        Friend ReadOnly Property BLOKTAGKAYITISMİ() As String
            Get
                Return ResourceManager.GetString("BLOKTAGKAYITISMİ", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to KucugeBoyutlandirI.
        '''</summary>
        Friend ReadOnly Property KucugeBoyutlandirI() As String
            Get
                Return ResourceManager.GetString("KucugeBoyutlandirI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Formtag.
        '''</summary>
        Friend ReadOnly Property Formtag() As String
            Get
                Return ResourceManager.GetString("Formtag", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Formtag2.
        '''</summary>
        Friend ReadOnly Property Formtag2() As String
            Get
                Return ResourceManager.GetString("Formtag2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ControlsMember.
        '''</summary>
        Friend ReadOnly Property ControlsMember() As String
            Get
                Return ResourceManager.GetString("ControlsMember", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ToolStripGLobal.
        '''</summary>
        Friend ReadOnly Property ToolStripGLobal() As String
            Get
                Return ResourceManager.GetString("ToolStripGLobal", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ToolStripResetMember.
        '''</summary>
        Friend ReadOnly Property ToolStripResetMember() As String
            Get
                Return ResourceManager.GetString("ToolStripResetMember", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to CanvWorPoMember.
        '''</summary>
        Friend ReadOnly Property CanvWorPoMember() As String
            Get
                Return ResourceManager.GetString("CanvWorPoMember", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to FormPanelTag.
        '''</summary>
        Friend ReadOnly Property FormPanelTag() As String
            Get
                Return ResourceManager.GetString("FormPanelTag", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to TagAyrac.
        '''</summary>
        Friend ReadOnly Property TagAyrac() As String
            Get
                Return ResourceManager.GetString("TagAyrac", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to obraltyapi_secilir.
        '''</summary>
        Friend ReadOnly Property obraltyapi_secilir() As String
            Get
                Return ResourceManager.GetString("obraltyapi_secilir", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to curvaltyapi.
        '''</summary>
        Friend ReadOnly Property curvaltyapi() As String
            Get
                Return ResourceManager.GetString("curvaltyapi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrkullanici.
        '''</summary>
        Friend ReadOnly Property attrkullanici() As String
            Get
                Return ResourceManager.GetString("attrkullanici", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to nesnekullanici_orgut.
        '''</summary>
        Friend ReadOnly Property nesnekullanici_orgut() As String
            Get
                Return ResourceManager.GetString("nesnekullanici_orgut", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrkoduekle.
        '''</summary>
        Friend ReadOnly Property attrkoduekle() As String
            Get
                Return ResourceManager.GetString("attrkoduekle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to delimeterkullan.
        '''</summary>
        Friend ReadOnly Property delimeterkullan() As String
            Get
                Return ResourceManager.GetString("delimeterkullan", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrvoltaj.
        '''</summary>
        Friend ReadOnly Property attrvoltaj() As String
            Get
                Return ResourceManager.GetString("attrvoltaj", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrsicilekle.
        '''</summary>
        Friend ReadOnly Property attrsicilekle() As String
            Get
                Return ResourceManager.GetString("attrsicilekle", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrxmemtip.
        '''</summary>
        Friend ReadOnly Property attrxmemtip() As String
            Get
                Return ResourceManager.GetString("attrxmemtip", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrxoffset.
        '''</summary>
        Friend ReadOnly Property attrxoffset() As String
            Get
                Return ResourceManager.GetString("attrxoffset", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to nesneismi_yokohur.
        '''</summary>
        Friend ReadOnly Property nesneismi_yokohur() As String
            Get
                Return ResourceManager.GetString("nesneismi_yokohur", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrkatmankodu.
        '''</summary>
        Friend ReadOnly Property attrkatmankodu() As String
            Get
                Return ResourceManager.GetString("attrkatmankodu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrkatmanismi.
        '''</summary>
        Friend ReadOnly Property attrkatmanismi() As String
            Get
                Return ResourceManager.GetString("attrkatmanismi", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrekspozisyon.
        '''</summary>
        Friend ReadOnly Property attrekspozisyon() As String
            Get
                Return ResourceManager.GetString("attrekspozisyon", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to nesnekisaltma_amenajmantesisataturkiye.
        '''</summary>
        Friend ReadOnly Property nesnekisaltma_amenajmantesisataturkiye() As String
            Get
                Return ResourceManager.GetString("nesnekisaltma_amenajmantesisataturkiye", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to nesnekisaltma_tahttopraksistesisatyer.
        '''</summary>
        Friend ReadOnly Property nesnekisaltma_tahttopraksistesisatyer() As String
            Get
                Return ResourceManager.GetString("nesnekisaltma_tahttopraksistesisatyer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to nesnekisaltma_acikalanmevkii.
        '''</summary>
        Friend ReadOnly Property nesnekisaltma_acikalanmevkii() As String
            Get
                Return ResourceManager.GetString("nesnekisaltma_acikalanmevkii", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to nesneetiket_nolu.
        '''</summary>
        Friend ReadOnly Property nesneetiket_nolu() As String
            Get
                Return ResourceManager.GetString("nesneetiket_nolu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to katmanharici.
        '''</summary>
        Friend ReadOnly Property katmanharici() As String
            Get
                Return ResourceManager.GetString("katmanharici", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to katmanhat.
        '''</summary>
        Friend ReadOnly Property katmanhat() As String
            Get
                Return ResourceManager.GetString("katmanhat", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrtipkodu.
        '''</summary>
        Friend ReadOnly Property attrtipkodu() As String
            Get
                Return ResourceManager.GetString("attrtipkodu", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrmsdm.
        '''</summary>
        Friend ReadOnly Property attrmsdm() As String
            Get
                Return ResourceManager.GetString("attrmsdm", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to bilinmez_hszemin_tur.
        '''</summary>
        Friend ReadOnly Property bilinmez_hszemin_tur() As String
            Get
                Return ResourceManager.GetString("bilinmez_hszemin_tur", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to sehir_hszemin_tur.
        '''</summary>
        Friend ReadOnly Property sehir_hszemin_tur() As String
            Get
                Return ResourceManager.GetString("sehir_hszemin_tur", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to merkez_hszemin_tur.
        '''</summary>
        Friend ReadOnly Property merkez_hszemin_tur() As String
            Get
                Return ResourceManager.GetString("merkez_hszemin_tur", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to koy_hszemin_tur.
        '''</summary>
        Friend ReadOnly Property koy_hszemin_tur() As String
            Get
                Return ResourceManager.GetString("koy_hszemin_tur", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to erisimsiz_hszemin_tur.
        '''</summary>
        Friend ReadOnly Property erisimsiz_hszemin_tur() As String
            Get
                Return ResourceManager.GetString("erisimsiz_hszemin_tur", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrdeger_10m.
        '''</summary>
        Friend ReadOnly Property attrdeger_10m() As String
            Get
                Return ResourceManager.GetString("attrdeger_10m", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to ayirac.
        '''</summary>
        Friend ReadOnly Property ayirac() As String
            Get
                Return ResourceManager.GetString("ayirac", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrdeger_60m.
        '''</summary>
        Friend ReadOnly Property attrdeger_60m() As String
            Get
                Return ResourceManager.GetString("attrdeger_60m", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrdeger_50m.
        '''</summary>
        Friend ReadOnly Property attrdeger_50m() As String
            Get
                Return ResourceManager.GetString("attrdeger_50m", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to attrdeger_40m.
        '''</summary>
        Friend ReadOnly Property attrdeger_40m() As String
            Get
                Return ResourceManager.GetString("attrdeger_40m", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
