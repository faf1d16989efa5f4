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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GEO_mobile.Resources", GetType(Resources).Assembly)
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
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Berechnungszoom_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Berechnungszoom_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bluetooth_trennen_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bluetooth_trennen_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Calculator_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Calculator_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Camera() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Camera", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Camera_OK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Camera_OK", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property check_green64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("check_green64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cross_red64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cross_red64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Disk_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Disk_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dreiecksberechnung_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dreiecksberechnung_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dreiecksberechnung_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dreiecksberechnung_2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dreiecksberechnung_3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dreiecksberechnung_3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dreiecksberechnung_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dreiecksberechnung_4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dreiecksberechnung_5_ab() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dreiecksberechnung_5_ab", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dreiecksberechnung_5_ac() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dreiecksberechnung_5_ac", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Dreiecksberechnung_5_bc() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Dreiecksberechnung_5_bc", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Erster_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Erster_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property erster_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("erster_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fix0_Farbe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fix0_Farbe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fix1_Farbe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fix1_Farbe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fix2_Farbe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fix2_Farbe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fix3_Farbe() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fix3_Farbe", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fragezeichen_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fragezeichen_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Beenden_und_Verwerfen_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Beenden_und_Verwerfen_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Beenden_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Beenden_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Bogenschnitt_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Bogenschnitt_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Dreiecksberechnung_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Dreiecksberechnung_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Einstellungen_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Einstellungen_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Export_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Export_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Flächenberechnung_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Flächenberechnung_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Geradenschnitt_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Geradenschnitt_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_GNSS_Punkte_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_GNSS_Punkte_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Grafik_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Grafik_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Import_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Import_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Kreis_Geradenschnitt_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Kreis_Geradenschnitt_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Kreis_Kreisbogen_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Kreis_Kreisbogen_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Logo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Orthogonalberechnung_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Orthogonalberechnung_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Polare_Punkte_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Polare_Punkte_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Programminfo_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Programminfo_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Projekte_verwalten_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Projekte_verwalten_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Projektfotos_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Projektfotos_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Punktverwaltung_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Punktverwaltung_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Stapel_bearbeiten_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Stapel_bearbeiten_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Stapel_verwalten_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Stapel_verwalten_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Streckenkontrolle_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Streckenkontrolle_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Taschenrechner_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Taschenrechner_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_Mivimextion_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_Mivimextion_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NorbeTia_und_weitere_Zeichenfläche_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NorbeTia_und_weitere_Zeichenfläche_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Ixritra_Logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ixritra_Logo", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GIM_BTN_E_farbig128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GIM_BTN_E_farbig128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GIM_BTN_GW_farbig128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GIM_BTN_GW_farbig128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GIM_BTN_I_farbig128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GIM_BTN_I_farbig128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GIM_BTN_O_farbig128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GIM_BTN_O_farbig128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GIM_BTN_TR_farbig128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GIM_BTN_TR_farbig128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GIM_BTN_W_farbig128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GIM_BTN_W_farbig128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GIM_BTN_X_farbig128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GIM_BTN_X_farbig128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GPS_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GPS_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GPS_Bogenschnitt_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GPS_Bogenschnitt_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GPS_Bogenschnitt_Skizze_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GPS_Bogenschnitt_Skizze_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Hinzufügen_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Hinzufügen_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hinzufügen_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hinzufügen_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hoch_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hoch_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hoch_96() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("hoch_96", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property icon_GPS_Abst_Achse_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_GPS_Abst_Achse_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property icon_GPS_Abst_Komp_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_GPS_Abst_Komp_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property icon_GPS_Abst_Nord_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_GPS_Abst_Nord_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property icon_GPS_Abst_Sonne_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_GPS_Abst_Sonne_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property icon_GPS_Abst_Sonne180_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_GPS_Abst_Sonne180_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Information_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Information_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property information_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("information_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Korrekturmodus() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Korrekturmodus", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Letzter_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Letzter_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property letzter_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("letzter_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Linie_Minus_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Linie_Minus_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Linie_Plus_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Linie_Plus_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property löschen_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("löschen_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property löschen_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("löschen_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Ordner_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ordner_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ordner_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ordner_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pfeil_hoch_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pfeil_hoch_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pfeil_links_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pfeil_links_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pfeil_rechts_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pfeil_rechts_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pfeil_runter_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pfeil_runter_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Position_OK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Position_OK", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Referenzrichtung_Punkt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Referenzrichtung_Punkt", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Referenzrichtung_Sonne() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Referenzrichtung_Sonne", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property richtig_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("richtig_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property richtig_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("richtig_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property richtig_schwarz_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("richtig_schwarz_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_0", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_105() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_105", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_120", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_135() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_135", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_15", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_150() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_150", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_165() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_165", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_180() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_180", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_195() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_195", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_210() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_210", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_225() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_225", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_240() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_240", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_255() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_255", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_270() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_270", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_285() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_285", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_30() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_30", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_300() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_300", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_315() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_315", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_330() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_330", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_345() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_345", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_45() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_45", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_60() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_60", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_75() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_75", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_90() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_90", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Richtung_Fragezeichen() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Richtung_Fragezeichen", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property runter_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("runter_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property runter_96() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("runter_96", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Schließen_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Schließen_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property schließen_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("schließen_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Settings_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Settings_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Suchen_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Suchen_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Umbenennen_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Umbenennen_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Umbenennen_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Umbenennen_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Vor_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Vor_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property vor_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vor_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Warning_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Warning_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Zoom_Bereich_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zoom_Bereich_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Zoom_fit_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zoom_fit_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Zoom_In_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zoom_In_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Zoom_Out_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zoom_Out_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Zurück_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Zurück_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property zurück_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("zurück_64", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
