Imports Renvaren.Controls.OutlookControls
Imports MideVo_Controls
Imports Renvaren.Controls.AdvancedList
Imports GEO_mobile.GNSS
Imports NorbeTia.Basis.Reduktion
Imports NorbeTia.Basis.Mivimextion_2D
Imports NorbeTia.Basis.Winkelumrechnung
Imports System.IO
Imports System.Drawing.Imaging
Imports NorbeTia.Formeln
Imports NorbeTia.GNSS
Imports NorbeTia.Disto
Imports Renvaren.Controls.CommonControls
Imports System.ComponentModel
Imports GEO_mobile.MR1_Messung
Imports NorbeTia.Tachymeter
Imports NorbeTia.Basis.Format_Berechnungen
Imports NorbeTia.Basis

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmGPS_Messung
    Inherits MideVo_Controls.Form

#Region "Controls"
    Friend WithEvents cmbPunktcode_Dummy As ItemCombobox_MideVo
    Friend WithEvents txtAbsteckung_Antennenhöhe As ItemNumeric_MideVo
    Friend WithEvents txtAbsteckung_RH As ItemNumeric_MideVo
    Friend WithEvents Item14 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item22 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item42 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item44 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtAbsteckung_SY As ItemTextBox_MideVo
    Friend WithEvents txtAbsteckung_Bemerkung As ItemTextBox_MideVo
    Friend WithEvents HeaderAbstPkt_Y As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAbstPkt_X As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item48 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtAchsabsteckung_Antennenhöhe As ItemNumeric_MideVo
    Friend WithEvents Item45 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtAchsabsteckung_SY As ItemTextBox_MideVo
    Friend WithEvents txtAchsabsteckung_Bemerkung As ItemTextBox_MideVo
    Friend WithEvents Item12 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageList_Absteckmodi As System.Windows.Forms.ImageList
    Friend WithEvents Item16 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAbsteckmodus As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents Item30 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ImageList_Pfeil_Nord As System.Windows.Forms.ImageList
    Friend WithEvents txtKQ_2D_3D_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtDOP_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemAbst_XY As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtKQ_2D_3D_Absteckung_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtDOP_Absteckung_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderSG_Länge_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item33 As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtKQ_2D_3D_Achsabsteckung_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtDOP_Achsabsteckung_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item49 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmbMivimextionssatz As ItemCombobox_MideVo
    Friend WithEvents cmdMivimextionssatz_Info As ItemLink_MideVo
    Friend WithEvents ImageList_FixStatus64 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList_Verbindung32 As System.Windows.Forms.ImageList
    Friend WithEvents ImageList_Sat_S64 As System.Windows.Forms.ImageList
    Friend WithEvents ItemAbsteckung_Ergebnis_dS As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemAbsteckung_Ergebnis_dZ As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemAbsteckung_Ergebnis_dS_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemAbsteckung_Ergebnis_dZ_Hochformat As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdBogenschnitt As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmbAchse As ItemCombobox_MideVo
    Friend WithEvents Item51 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAchse_Maße As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAchse_Löschen As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAchse_Hinzu As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents ItemPageBreak_Antennentest As ItemPageBreak_MideVo
    Friend WithEvents HeaderAntennentest As Renvaren.Controls.DetailView.Item
    Friend WithEvents HeaderAntennentest2 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemPic_Satelliten_Summe_Antennentest As ItemPicture_MideVo
    Friend WithEvents ItemPic_Antennenstatus_Antennentest As ItemPicture_MideVo
    Friend WithEvents ItemPic_Datenstatus_Antennentest As ItemPicture_MideVo
    Friend WithEvents ItemPic_Fix_Antennentest As ItemPicture_MideVo
    Friend WithEvents txtKQ_2D_3D_Antennentest As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtDOP_Antennentest As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item52 As Renvaren.Controls.DetailView.Item
    Friend WithEvents Item53 As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAntennentest As ItemLink_MideVo
    Friend WithEvents itmEpochen_Antennentest As Renvaren.Controls.DetailView.Item
    Friend WithEvents txtEpochen_Antennentest As ItemNumeric_MideVo
    Friend WithEvents itmDurchläufe_Antennentest As Renvaren.Controls.DetailView.Item
    Friend WithEvents ListBox_Antennentest As System.Windows.Forms.ListBox
    Friend WithEvents cmdPunktverschub As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents ImageList_Punktverschub As System.Windows.Forms.ImageList
    Friend WithEvents Item54 As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemAGLinienartOben As Renvaren.Controls.DetailView.Item
    Friend WithEvents ItemAGLinienartUnten As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdAGDialog As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents itmAGLinienart As ItemTextBox_MideVo
    Friend WithEvents cmdAGLinienarten As frmGPS_Messung.AGLinienartenButton
    Friend WithEvents cmdAGLinienfunktion As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmdAGBogenfunktion As MideVo_Controls.ImageButton_MideVo
    Friend WithEvents cmbTopografieModus As ItemCombobox_MideVo
    Friend WithEvents itmAntennentyp As Renvaren.Controls.DetailView.Item
    Friend WithEvents cmdFoto As MideVo_Controls.ImageButton_MideVo
#End Region

#Region "Allgemeine Variablen, Properties"

    ' Variable zum Event-Handling bei berechtigten bzw. ungewollten Auslösungen durch CheckedChanged_Invokes oder Klicks
    Private _Verarbeite_Tastendruck As Boolean
    Private _Position_aktuell As Integer
    ' Never empty, from the start: Load lets a close in (DoEvents) before Leeren sets the first point.
    Private _GPS_Punkte As List(Of GPS_Punkt) = New List(Of GPS_Punkt) From {New GPS_Punkt(0)}

#Region "Berechnung bearbeiten"
    ''' <summary>
    ''' Neue Änderungen werden durch die Projektverwaltung entgegengenommen
    ''' </summary>
    Private _Bearbeiten_Modus As Boolean
    ''' <summary>
    ''' Die zum Bearbeiten neu gestartete Messberechnung
    ''' </summary>
    Private _Berechnung_zum_Bearbeiten As Berechnung
    ''' <summary>
    ''' Speicher für die ursprünglich in der Ausgangsberechnung definierten Parameter, zum Zurücksetzen ggf.
    ''' </summary>
    Private _Berechnung_Ausgangswerte As Berechnungsschritt
    Private _Bearbeiten_Automatikmodus As Boolean
    Private _Bearbeiten_Automatik_mit_Info As Boolean
    Private _Daten_aus_Datei_Testmodus As Boolean
    Private _Daten_Log_Modus As Boolean
#End Region

#Region "variablen für die Prüfung der GPS-Punkte"
    ''' <summary>
    ''' An enum field starts at the underlying value 0 until assigned, whichever member that is.
    ''' This also applies to the DOP setting below.
    ''' </summary>
    Private _GPS_KQ_prüfen_DB As Globale_Objekte.Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert
    Private _GPS_DOP_prüfen_DB As Globale_Objekte.Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert

    Private _GPS_KQ_Grenzwert As Double
    Private _GPS_DOP_Grenzwert As Double
    ''' <summary>
    ''' This is declared as Double. When it is compared with an Integer epoch count, the count is
    ''' widened to Double, so a fractional limit is still compared exactly.
    ''' </summary>
    Private _GPS_Epochen_Grenzwert As Double
#End Region

#Region "Variablen zur Prüfung der Achsabsteckung"
    ''' <summary>
    ''' With an upper bound of 2, each of these arrays holds three entries, indices 0 to 2.
    ''' </summary>
    Private _Achsabsteckung_Punkt(2) As Punkt
    Private _Achsabsteckung_Punkt_Lagen(2) As Lage
    Private _Achsabsteckung_Punkt_Höhen(2) As Höhe
#End Region

    Private _Messung_läuft As Boolean

#Region "Fotos"
    ''' <summary>
    ''' Dateinamen der evtl. per Foto erfaßten Punktbezeichnung oder -attribute
    ''' </summary>
    Private _Foto_Dateinamen As List(Of String) = New List(Of String)
    Private _Foto_Dateinamen_Absteckung As List(Of String) = New List(Of String)
    Private _Foto_Dateinamen_Achsabsteckung As List(Of String) = New List(Of String)
#End Region

#Region "Variablen zur Automatisierten Speicherung"
    Private _Schrägmessung_durchgeführt As Boolean
    Private _Schrägmessung_Absteckung_durchgeführt As Boolean
    Private _Schrägmessung_Achsabsteckung_durchgeführt As Boolean
#End Region

#Region "Auswahlhilfe"

    ' Merken des letzten Items - wichtig, wenn Textbox verlassen werden soll und die Dialogbox abgebrochen wird
    Private _Auswahlhilfe_angezeigt As Boolean
    Private _Auswahlhilfe_Item As Object

    Private _PNR_N_zuletzt_in_Vervollständigung As String
    Private _PNR_wird_vervollständigt As Boolean
    Private _PNR_Suchmessung_durchgeführt As Boolean
#End Region

    Private _Nicht_Speichern As Boolean

    ''' <summary>
    ''' This is a public field, not a property. Any caller can write it directly, and no
    ''' notification is raised when it changes.
    ''' </summary>
    Public Anzahl_Punkte_berechnet As Integer

    Private _XY_Maximale_Anzahl_Zeichen As Integer = 7


#Region "Absteckungvariablen"
    ''' <summary>
    ''' This is Nothing until a point is assigned. The same holds for its Lage and Höhe below.
    ''' </summary>
    Private _Absteckpunkt As Punkt
    Private _Absteckpunkt_Lage As Lage
    Private _Absteckpunkt_Höhe As Höhe
    Private _Absteckwerte_Bezugsrichtung As Double
    Private _Absteckwerte_Bestimmungsart As Absteckwerte_mögliche_Bestimmungsarten = Absteckwerte_mögliche_Bestimmungsarten.Nord
    Private _Absteckung_dQ_während_Messung As List(Of Double) = New List(Of Double)
    Private _Absteckung_dL_während_Messung As List(Of Double) = New List(Of Double)
    Private _Absteckung_dZ_während_Messung As List(Of Double) = New List(Of Double)

    Private _Absteckung_Reiter_Verlassen_Prüfung_läuft As Boolean
    Private _Achsabsteckung_Reiter_Verlassen_Prüfung_läuft As Boolean
#End Region


    'Felder mit allen in der Messung empfangenen GNSS-Datensätzen,
    'so kann ausgewertet werden, welche Datensätze vom Empfänger geliefert werden.
    'Die aktuell verwendeten GNSS-Datensätze werden wärend der Messung in eigenen Feldern festgehalten

    ''' <summary>
    ''' enthält alle empfangenen GPS-positions-Datensätze zur Durchsicht (auch die zur Positionsbestimmung verwendeten)
    ''' </summary>
    Private _Messung_GGQ As List(Of NorbeTia.GNSS.GNSS_Datensatz) = New List(Of NorbeTia.GNSS.GNSS_Datensatz)
    ''' <summary>
    ''' enthält alle empfangenen GPS-positions-Datensätze zur Durchsicht (auch die zur Positionsbestimmung verwendeten)
    ''' </summary>
    Private _Messung_LLQ As List(Of NorbeTia.GNSS.GNSS_Datensatz) = New List(Of NorbeTia.GNSS.GNSS_Datensatz)
    ''' <summary>
    ''' Enthalten alle empfangenen Fix-Informationen zusätzlich zu GGQ- und LLQ-Sätzen
    ''' </summary>
    Private _Messung_GGA As List(Of NorbeTia.GNSS.GNSS_Datensatz) = New List(Of NorbeTia.GNSS.GNSS_Datensatz)
    ''' <summary>
    '''Enthält Satellitendaten
    ''' </summary>
    Private _Messung_GSA As List(Of NorbeTia.GNSS.GNSS_Datensatz) = New List(Of NorbeTia.GNSS.GNSS_Datensatz)
    ''' <summary>
    ''' Liste der empfangenen Sigma-Werte für Qualitätskontrolle und Undulation im Osterwert-Empänger
    ''' </summary>
    Private _Messung_GST As List(Of NorbeTia.GNSS.GNSS_Datensatz) = New List(Of NorbeTia.GNSS.GNSS_Datensatz)

    ''' <summary>
    ''' Hält die letzte Messung verwendeten GGQ für die Auswertung fest
    ''' </summary>
    Private _Messung_letzter_GGQ_Satz As NorbeTia.GNSS.GNSS_Datensatz
    ''' <summary>
    ''' Hält die letzte Messung verwendeten LLQ für die Auswertung fest
    ''' </summary>
    Private _Messung_letzter_LLQ_Satz As NorbeTia.GNSS.GNSS_Datensatz
    ''' <summary>
    ''' Hält die letzte Messung verwendeten GGA für die Auswertung fest
    ''' </summary>
    Private _Messung_letzter_GGA_Satz As NorbeTia.GNSS.GNSS_Datensatz
    ''' <summary>
    ''' Hält die letzte Messung verwendeten GSA für die Auswertung fest
    ''' </summary>
    Private _Messung_letzter_GSA_Satz As NorbeTia.GNSS.GNSS_Datensatz
    ''' <summary>
    ''' Hält die letzte Messung verwendeten GST für die Auswertung fest
    ''' </summary>
    Private _Messung_letzter_GST_Satz As NorbeTia.GNSS.GNSS_Datensatz

    ''' <summary>
    ''' Kennt die zuletzt für die Positionsbestimmung verwendete Referenzstation
    ''' </summary>
    Private _Messung_letzte_BasisStation As String

    ''' <summary>
    ''' Hält die verwendete Abweichung zwischen den verwendeten Epochen fest, stufenweise
    ''' aufgrund von Mindestanforderungen
    ''' </summary>
    Private _Messung_SV As Integer

    Private _Messung_max_KQ As Double
    Private _Messung_max_DOP As Double
    Private _Messung_max_Abweichung_Epochen As Double
    Private _Messung_max_Abweichung_Mittel As Double

    Private _Messung_Schrägstellung_geändert As Boolean
    Private _Messung_Schrägstellung_bei_Messbeginn As Boolean
#End Region

#Region "Speicher"
    Private _Speicher_aufräumen As Stopwatch = New Stopwatch
    ''' <summary>
    ''' A Const is fixed at compile time and cannot be set per device or per project at run time.
    ''' </summary>
    Private Const _Speicher_aufräumen_Intervall As Integer = 60000
#End Region

#Region "sonstige Hilfsvariablen"

    ''' <summary>
    ''' enthält gespeicherte Daten zu Testzwecken, wenn GPS-Antennen-Daten nicht übertragen werden kann
    ''' </summary>
    Private _GPS_Dummymodus As String
    ''' <summary>
    ''' This is Nothing until assigned, even though _GPS_Dummymodus above is a String that also
    ''' starts as Nothing.
    ''' </summary>
    Private _GPS_Dummymodus_Daten As List(Of String)

    Private _VRS_für_Prüfung As Integer

    Private _Messung_im_Absteckungmodus As Boolean
    Private _Messung_im_Achsabsteckungmodus As Boolean
#End Region

    ''' <summary>
    ''' Hinweis, wenn gerade kein Datenaustausch möglich ist, longrunning-zeitstempel
    ''' </summary>
    Private _GPS_Daten_Übertragung_aktiv As Boolean
    ''' <summary>
    ''' Date is a value type and is never Nothing. Until the first assignment it holds
    ''' Date.MinValue, so any elapsed time measured against it before then comes out as an enormous
    ''' span.
    ''' </summary>
    Private _GPS_Daten_Übertragung_zuletzt As Date
    ''' <summary>
    ''' In diesem Feld werden die gesammelten Daten der GPS-Messung zwischengespeichert
    ''' </summary>
    ''' <remarks>Bearbeiten: gespeicherte Messungen als Kopie</remarks>
    Private _GPS_Daten As List(Of NorbeTia.GNSS.GNSS_Datensatz) = New List(Of NorbeTia.GNSS.GNSS_Datensatz)
    ''' <summary>
    ''' Hält fest, mit welcher PNR der aktuelle Punkt gemmessen wird - für das Abbrechen der Messung
    ''' </summary>
    Private _zuletzt_gemessene_PNR As String

    ''' <summary>
    ''' This starts at 0 until assigned.
    ''' </summary>
    Private _Nachmessung_max_Anzahl_Durchläufe As Integer
    Private _Nachmessung_läuft As Boolean
    Private _Nachmessung_Buttontext As String

#Region "Satellitendaten"

    ''' <summary> Hält in der GPS-Messung die letzte Libellenstellung fest </summary>
    Private _letzter_LibellenWinkel_X As Double = Double.MaxValue
    ''' <summary> Hält in der GPS-Messung die letzte Libellenstellung fest </summary>
    Private _letzter_LibellenWinkel_Y As Double = Double.MaxValue

#End Region

#Region "Statusvariablen für Wertübernahme bei Verbindungsfehler"
    Private _letzte_Anzahl_Satelliten_Gesamt As Integer = -1
    Private _letzter_Fix_Status As Integer = -1
    Private _letzter_Antennen_Status As Boolean
    Private _letzter_Daten_Status As Boolean

    Private _GPS_Status_Ausgangswerte_angezeigt As Boolean
#End Region

    Private _SkyPlot_Aktualisierungsdurchlauf As Integer

    Private _zuletzt_gemessene_PNR_Absteckung As String

#Region "Initialisierungswerte der Controls"
    Private _SY_Changed As Boolean
    Private _BEM_Changed As Boolean

    Private _Absteckung_SY_Changed As Boolean
    Private _Absteckung_BEM_Changed As Boolean

    Private _Achsabsteckung_SY_Changed As Boolean
    Private _Achsabsteckung_BEM_Changed As Boolean

    Private _letzte_Höhendifferenz As Double
#End Region

    ''' <summary>
    ''' Calling Add with a key that already exists throws ArgumentException, while assigning through
    ''' the indexer overwrites the existing entry. Reading a missing key through the indexer throws
    ''' KeyNotFoundException, whereas TryGetValue does not.
    ''' </summary>
    Private _PNR_gemittelte_Koordinaten As Dictionary(Of String, PNR_gemittelte_Koordinaten) = New Dictionary(Of String, PNR_gemittelte_Koordinaten)
    ''' <summary>
    ''' Hält fest, mit welcher PNR der aktuelle Punkt gemessen wird - für das Abbrechen der Messung
    ''' </summary>
    Private _zuletzt_gemessene_PNR_Achsabsteckung As String

    Private _cmdMessung_StartStop_KlickDauer As System.Diagnostics.Stopwatch = New Stopwatch


#Region "Einstellungsbereich dynamisch einblenden"
    '2025/07 Aus Opacity-Form mit MideVo-Controls-Panel Einstellungen morphen
    Private _GNSS_allgemeine_Einstellungen_werden_angezeigt As Boolean
    Private _ctrlGNSS_allgemeine_Einstellungen As ctrlGNSS_allgemeine_Einstellungen

#End Region
    ''' <summary>
    ''' This is Nothing until assigned, which is different from an empty list. Code that checks
    ''' Count must first check for Nothing.
    ''' </summary>
    Private _Achsabsteckung_Achsen As List(Of Achse)
    Private _Achsabsteckung_Achse_wird_gewechselt As Boolean
    Private _Achsabsteckung_Achse_Maß_A As Double
    Private _Achsabsteckung_Achse_Maß_E As Double

    Private _Antennentest_abbrechen As Boolean

#Region "Punktverschub"
    ''' <summary>
    ''' Zwischenspeicherung des mit dem Punktverschub durchgeführten Abstandsversatzes
    ''' </summary>
    Private _Punktverschub_dX As Double
    Private _Punktverschub_dY As Double
    Private _Punktverschub_Strecke As Double
    Private _Punktverschub_Richtung As Double
#End Region
    Private _cmdAGLinienarten_MouseClick_Handled As Boolean
    Private _Linienerfassungen As List(Of Linienerfassung) = New List(Of Linienerfassung)
    Private _Fotos_vorhanden_Cache As Boolean

    Private AbsteckungZModus As eAbsteckungZ = eAbsteckungZ.DeltaZ
    Private AchsabsteckungZModus As eAchsabsteckungZ = eAchsabsteckungZ.DeltaZ

End Class
