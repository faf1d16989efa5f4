' Declares the fields of a form class derived from MideVo_Controls.Form: the designer's control
' fields and the private state that the class's members share. The WithEvents fields hold
' detail-view items, headers, page breaks, image buttons, touch radio buttons, a combo box and a
' numeric input. Through Handles clauses, handlers follow whatever instance each of these fields
' holds. The private state stores a Punkt with its Lage and Höhe twice, once as _Standpunkt and
' once as _Absteckpunkt. It also keeps a Thread reference with fields for a measurement's prism,
' error and wait control, and many Boolean flags that start as False. The Imports line lets Thread
' be written unqualified.
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

    'Windows Form Designer wird benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new instance to a WithEvents field detaches its handlers from the old control
    ''' and attaches them to the new one. While a field is Nothing, none of its handlers run.
    ''' </summary>
    Friend WithEvents Item58 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdGW_Messung_I As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdGW_Messung_W As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdGW_Messung_O As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item60 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_HP1_Messwerte As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item61 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_HP2_Messwerte As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item62 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_P_Messwerte As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item63 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_GW_Messen As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item64 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_P_gerechnet As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item65 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_P_Abstand As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPicture_MideVo1 As ItemPicture_MideVo
    ''' <summary>
    ''' The three radio buttons are separate fields. Nothing in these declarations groups them, so
    ''' whether selecting one clears the others depends on the control or its container.
    ''' </summary>
    Friend WithEvents TouchRadioButton_P As Renvaren.Controls.CommonControls.TouchRadioButton
    Friend WithEvents TouchRadioButton_HP2 As Renvaren.Controls.CommonControls.TouchRadioButton
    Friend WithEvents TouchRadioButton_HP1 As Renvaren.Controls.CommonControls.TouchRadioButton
    Friend WithEvents Header_GW_Länge As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPageBreak_GWS_P_Messen As ItemPageBreak_MideVo
    Friend WithEvents ItemPageBreak_GWS_P_Abstand As ItemPageBreak_MideVo
    Friend WithEvents HeaderGW2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item66 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_HP1_Messwerte2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item67 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_HP2_Messwerte2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item69 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbAbstand_P_HP1HP2 As ItemCombobox_MideVo
    Friend WithEvents txtAbstand_P_HP1HP2 As ItemNumeric_MideVo
    Friend WithEvents Item70 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_GW_Messen2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item71 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_P_gerechnet2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item72 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Header_P_Abstand2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPicture_MideVo2 As ItemPicture_MideVo

#Region "Properties..."

    ''' <summary>
    ''' The list starts as Nothing, so it must be created before items are added or it is
    ''' enumerated.
    ''' </summary>
    Private _SRZ_DummyWerte As List(Of Polarpunkt.clsMessdaten)

    Private _Standpunkt As Punkt
    Private _Standpunkt_Lage As Lage
    Private _Standpunkt_Höhe As Höhe

    ''' <summary>
    ''' Like every Boolean field here, this starts as False until code sets it.
    ''' </summary>
    Private _Verarbeite_Tastendruck As Boolean

    Private _Zuletzt_Selektiertes_Control As Object

    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Private _Position_aktuell As Integer

    ''' <summary>
    ''' Both strings start as Nothing.
    ''' </summary>
    Private _Default_LST As String
    Private _Default_HST As String

    Private _SRZ_Manuelle_Eingabe As Boolean

    Private _Tachymeter_unterstützt_Anfahren As Boolean
    Private _Tachymeter_ist_Telemetrietachymeter As Boolean

    Private _Achsabsteckung_SRZ_manueller_Aufruf As Boolean

    Private _Achsabsteckung_Modus As Boolean

#Region "Bearbeitungseigenschaften des aktuellen Feldrechners"
    Private _Berechnung_zum_Bearbeiten As Berechnung
    Private _Berechnung_Ausgangswerte As Berechnungsschritt 'Berechnungsschritt mit Ausgangswerten für Bearbeitung
#End Region

    ''' <summary>
    ''' Holds only a reference. A Thread does no work until Start is called, and IsAlive tells
    ''' whether an earlier one is still running.
    ''' </summary>
    Private _Thread_Messwerte_ermitteln As Thread

    Private _Messbutton_Images As List(Of Bitmap)
    Private _Messbutton_Images_VGA As List(Of Bitmap)
    Private _KeyDown_ALT_gedrückt As Boolean

    Private _Messmodus_E_Cache As Global.NorbeTia.Tachymeter.Parameter.Messmodus

    Private _Messung_Prisma As Global.NorbeTia.Tachymeter.Parameter.Prisma_aus_XML
    ''' <summary>
    ''' Typed as Exception, so it can keep any exception object for later inspection. It stays
    ''' Nothing until one is stored.
    ''' </summary>
    Private _Messung_Fehler As Exception
    Private _Messung_ctrlPrismaSuchen As ctrlBitteWarten

    Private _Achsabsteckung_letzte_Aufnahme As Polarpunkt
    Private _Bemerkung_zur_Achsabsteckung As String
    Private _Panel_Achsabsteckung_Größe_initialisiert As Boolean
    ''' <summary>
    ''' A Boolean flag like this one stays True if a path sets it and returns or throws before
    ''' resetting it. Any check against it then keeps seeing True.
    ''' </summary>
    Private _Absteckung_Reiter_Verlassen_Prüfung_läuft As Boolean

#End Region


#Region "Properties für das Zeile-berechnen-Formular"
#End Region


#Region "Klassenvariablen..."

    Private _Neuberechnung_läuft As Boolean
    Private _Achsabsteckung_Achsen As List(Of Achse)

    ''' <summary>
    ''' Starts as False. Keeping it correct depends on every setting path also clearing it.
    ''' </summary>
    Private _Achsabsteckung_Achse_wird_gewechselt As Boolean

    Private _Absteckpunkt As Punkt
    Private _Absteckpunkt_Lage As Lage
    Private _Absteckpunkt_Höhe As Höhe
    ''' <summary>
    ''' All six Double fields start at 0.0. Before a value is stored they read as zero, not as
    ''' missing.
    ''' </summary>
    Private _Absteckung_manuelleEingabe_letzterWert_S As Double
    Private _Absteckung_manuelleEingabe_letzterWert_R As Double
    Private _Absteckung_manuelleEingabe_letzterWert_Z As Double
    Private _Absteckung_dQ_während_Messung As Double
    Private _Absteckung_dL_während_Messung As Double
    Private _Absteckung_dZ_während_Messung As Double
    ''' <summary>
    ''' The type is nested inside Berechnungsschritt, so it is qualified with that class name.
    ''' </summary>
    Private _cmbPunktcode_Auswahl_bei_Fokus As Berechnungsschritt.mögliche_Punktcodes
    Private _chkFortgesetzteMessung_Checked_Changed_läuft As Boolean

#End Region

    Private _SY_Changed As Boolean
    Private _BEM_Changed As Boolean
    Private _Absteckung_SY_Changed As Boolean                       'Indiziert, ob Positionsvorgabe geändert wurde
    Private _Absteckung_BEM_Changed As Boolean                      'Indiziert, ob bei der letzten Absteckungsmessung die Bemerkung geändert wurde
    ''' <summary>
    ''' Starts False like the neighbouring changed-flags. Nothing in the declaration links it to
    ''' _Absteckung_BEM_Changed, so the two are read and reset independently.
    ''' </summary>
    Private _Absteckung_Meßwert_Zusatzdaten_Changed As Boolean

    Private _Fotos_vorhanden_Cache As Boolean

    Private _Panel_GeradeWinkelMessung_Größe_initialisiert As Boolean

    ''' <summary>
    ''' Nothing until a result is assigned, so code reading it must handle the unassigned case.
    ''' </summary>
    Private _GW_Ergebnis As Polarpunkt.clsMessdaten


End Class
