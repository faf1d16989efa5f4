' Holds the form-wide state for polar point computation, and the constructor that lays out and
' prepares the form. The fields are grouped by workflow: station and continued measurements,
' new-point measurement, stakeout, axis stakeout, free stationing with transformation, line
' capture and counter-angle measurement. The constructor first builds the designer layout. On a
' portrait screen it then rearranges widths, positions and fonts. After that it always adds
' license-dependent point codes, scales the form, reads labels from the INI file, and assigns
' button images and image lists. It ends by shifting the bottom buttons left and greying the S/R/Z
' read-outs.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Form
Imports MideVo_Controls
Imports NorbeTia.Formeln
Imports Renvaren.Controls
Imports System.Threading
Imports NorbeTia.Tachymeter


Partial Public Class frmPolarpunktberechnung
    Inherits MideVo_Controls.Form

#Region "Declarations"

    ''' <summary>
    ''' Stakeout height mode starts as DeltaZ each time the form is created.
    ''' </summary>
    Private Property AbsteckungZModus As frmPolarpunktberechnung.eAbsteckungZ = eAbsteckungZ.DeltaZ

    ''' <summary>
    ''' Holds the maximum number of characters for displayed X/Y values; the constructor raises it
    ''' from 7 to 12 on portrait screens.
    ''' </summary>
    Private _XY_Maximale_Anzahl_Zeichen As Integer = 7
    ''' <summary>
    ''' The path is built from Globale_Objekte.ProgrammPfad once, when the field is initialised, so
    ''' later changes to ProgrammPfad do not affect it.
    ''' </summary>
    Private _SRZ_DummyWerte_Dateiname As String = IO.Path.Combine(Globale_Objekte.ProgrammPfad, "Polardummy.txt") ' Im App-Ordner
    Private _Polarpunkte As New List(Of Polarpunkt)
    Private _Fortgesetzte_Messung_BerechnungID As Long = -1
    ''' <summary>
    ''' Holds the points of the earlier measurement that a continued measurement builds on, kept
    ''' apart from _Polarpunkte.
    ''' </summary>
    Private _Fortgesetzte_Messung_vorherige_Punkte As New List(Of Polarpunkt)
    Private _lokaler_LST_laut_INI As String = ""

    ''' <summary>
    ''' The upper bound is 2, so each of these three parallel arrays has three slots (indices 0 to 1
    ''' to 2); slot i of the Lagen and Höhen arrays belongs to _Achsabsteckung_Punkt(i).
    ''' </summary>
    Private _Achsabsteckung_Punkt(2) As Punkt
    Private _Achsabsteckung_Punkt_Lagen(2) As Lage
    Private _Achsabsteckung_Punkt_Höhen(2) As Höhe


    ' Für Bearbeiten
    Private _Bearbeiten_Modus As Boolean = False '  Zeigt an, dass der User einen Punkt aus der Liste gewählt hat, um diesen zu bearbeiten.

    ''' <summary>
    ''' Automatic edit mode and its two variants; the variants are separate flags, so any
    ''' combination can be set.
    ''' </summary>
    Private _Bearbeiten_Automatikmodus As Boolean = False

    Private _Bearbeiten_Automatik_mit_Info As Boolean = False
    Private _Bearbeiten_Automatikmodus_ohne_Trafoanzeige As Boolean = False

    Private _Messung_aktueller_NP_durchgeführt As Boolean = False

    Private _Messung_läuft As Boolean = False
    ''' <summary>
    ''' New measurements default to the quick measurement mode without correction until another mode
    ''' is chosen.
    ''' </summary>
    Private _Messmodus As NorbeTia.Tachymeter.Parameter.Messmodus = NorbeTia.Tachymeter.Parameter.Messmodus.Blitzmessung_ohne_Korrektur
    Private _Reflektorhöhe_wiederherstellen_gefragt As Boolean = True

    ''' <summary>
    ''' Declared WithEvents so that handlers can bind to its Tick with a Handles clause; a
    ''' Windows.Forms.Timer raises Tick on the UI thread.
    ''' </summary>
    Dim WithEvents tmrTrackingmessung As New Windows.Forms.Timer

    Private _PNR_Suchmessung_durchgeführt As Boolean = False
    Private _PNR_N_zuletzt_in_Vervollständigung As String = ""
    Private _PNR_wird_vervollständigt As Boolean = False
    Private _Auswahlhilfe_angezeigt As Boolean = False
    Private _Auswahlhilfe_Item As Renvaren.Controls.DetailView.Item = Nothing



    ''' <summary>
    ''' A Stopwatch created here but not started; it is available to time how long the measure
    ''' button stays pressed, together with the two flags below.
    ''' </summary>
    Private _cmd_Messung_MouseDown As New Stopwatch
    Private _Trackingmodus_abbrechen As Boolean = False
    Private _cmd_Messung_MouseUp_ignorieren As Boolean = False


    ' MESSUNG:
    Private _Messung_ATR_aktiviert As Boolean = False
    ''' <summary>
    ''' Angles of the last measurement are stored in radians, while the stakeout zenith field
    ''' further down is in gon.
    ''' </summary>
    Private _Messung_Richtung As Double = 0 'Einheit: [rad]
    Private _Messung_Strecke As Double = 0
    Private _Messung_Zenit As Double = 0 'Einheit [rad]
    Private _Messung_Thread_abgeschlossen As Boolean = False '(nur des "Messthreads" nicht der Messverbindung)
    Private _Messung_erfolgreich As Boolean = False
    Private _Messung_im_Absteckungmodus As Boolean = False '(True,wenn  Aufruf aus dem cmdAbsteckung_Click, Punktnummer wird dann aus Eingabefeld entnommen.
    Private _Messung_Kanalpunkt_oberes_Prisma As Boolean = False
    Private _Messung_Kanalpunkt_Korrektur_Einzelprisma As Boolean = False
    ''' <summary>
    ''' Stays False on a new form instance; it only becomes True after a measurement has reached the
    ''' instrument.
    ''' </summary>
    Private _Messung_Verbindungsstatus As Boolean = False ' True, wenn seit erstem Start der App bereits einmal aufs GIM gemessen wurde


    ' ACHSABSTECKUNG:


    Private _Foto_Dateinamen As New List(Of String)


    ''' <summary>
    ''' Photo file names for stakeout are kept separate from those of the normal measurement list.
    ''' </summary>
    Private _Foto_Dateinamen_Absteckung As New List(Of String)

    Private _Neupunkt_Anzeige_wird_aufgebaut As Boolean = False 'Verhinderung von Verschiebungen in der Liste, wenn QE


    ''' <summary>
    ''' Initialised to String.Empty so comparisons against it need no Nothing check.
    ''' </summary>
    Private _letzte_PNR_Absteckung As String = String.Empty

    'Alt
    Private _Nicht_Speichern As Boolean = False 'Im Messinfo / EinzelnEintrag

    ''' <summary>
    ''' Public field, so code outside this form can read and reset the count of recomputed points.
    ''' </summary>
    Public Anzahl_Punkte_berechnet As Integer = 0 'Mitschreiben bei Neuberechunung

    'Freie Stationierungen
    Private _letzte_mittlere_Orientierung As Double = 0
    Private _letzte_Paßpunkte_freie_Stationierung As New List(Of Polarpunkt) 'letzte Paßpunktliste, um überschriebene Punkte ermitteln zu können.

    ''' <summary>
    ''' Transformation state: scale 1 means no scale change; distributing residuals is on by
    ''' default.
    ''' </summary>
    Private _Trafo_durchgeführt As Boolean = False
    Private _Trafo_Restklaffen_verteilen As Boolean = True
    Private _Trafo_Maßstab As Double = 1

    ''' <summary>
    ''' Three parallel lists of point numbers for the transformation: source points, target points
    ''' and those currently active.
    ''' </summary>
    Private _Trafo_PNR_Liste_Ursprung As New List(Of String)
    Private _Trafo_PNR_Liste_Ziel As New List(Of String)
    Private _Trafo_PNR_Liste_Aktiv As New List(Of String)

    ' für die Neuberechnung:
    Private _mittlere_Orientierung_verworfen As Boolean = False
    ''' <summary>
    ''' Together with _mittlere_Orientierung_verworfen this keeps the recomputation from showing the
    ''' mean-orientation error more than once.
    ''' </summary>
    Private _Fehler_mittlere_Orientierung_angezeigt As Boolean = False

    '_Seite1_dirty Aktionen auf Seite 1 wurden bereits durchgeführt
    Private _Seite1_dirty As Boolean = False

    '_Seite1_dirty_und_neu_berechnen Status bei 'dirty'.....Seite 2/3
    Private _Seite1_dirty_und_neu_berechnen As Boolean = False

    'Wenn Eingabe von Messwerten mehrfach durch User hinterinander für dieselbe PNr/Ziel
    Private _Neuauswertung_keine_Meldung_ausgeben As Boolean = False


    ' ACHSABSTECKUNG:
    Private _Achsabsteckung_Achse_Maß_A As Double = 0
    ''' <summary>
    ''' Axis start (A) and end (E) measures; both start at 0.
    ''' </summary>
    Private _Achsabsteckung_Achse_Maß_E As Double = 0

    ''' <summary>
    ''' Makes sure the user is asked only once about converting UTM entries in the stakeout list to
    ''' local coordinates.
    ''' </summary>
    Private _örtliche_Koordinaten_rechnen_gefragt As Boolean = False 'Umrechnen von UTM-Einträge in Absteckungsliste zu örtl Koordinaten gefragt ?

    Private _Absteckung_Strecke As Double = 0
    Private _Absteckung_Absteckrichtung As Double = 0
    ''' <summary>
    ''' 100 gon is a horizontal sight, because a full circle is 400 gon; e.g. 100 gon equals 90
    ''' degrees zenith angle.
    ''' </summary>
    Private _Absteckung_Zenitwinkel As Double = 100 ' [gon]
    Dim _zuletzt_gemessene_PNR_Absteckung As String = ""     'Merken der zuletzt gemessenen Punktnummer bei der Absteckung
    ''' <summary>
    ''' Set while the station is being re-evaluated, so other steps can tell that a recomputation is
    ''' in progress.
    ''' </summary>
    Private _Standpunkt_Neuauswertung_läuft As Boolean = False

    ' LINIENERFASSUNG:

    Private _Linienerfassungen As New List(Of Linienerfassung)

    ' Gegenwinkel.
    Private _GW_Messdaten(2) As Polarpunkt.clsMessdaten ' Index = 0: D Richtung, Index =1: B Richtung, Index=2: Gegenwinkel
#End Region

    ''' <summary>
    ''' Builds the designer controls, applies the portrait layout where needed, then does the
    ''' orientation-independent setup; every step after InitializeComponent depends on the controls
    ''' already existing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' The whole block below only runs on portrait screens; landscape keeps the designer
        ' layout.
        If Funktionen.ist_Hochformat_Bildschirm() Then
            _XY_Maximale_Anzahl_Zeichen = 12
            ' Page tabs get shorter captions to fit the narrow width; the ampersand marks the Alt
            ' access-key letter of each tab.
            CType(DetailView1.Pages(0).PagingItem, Renvaren.Controls.DetailView.Item).Text = "&Standpunkt"
            CType(DetailView1.Pages(1).PagingItem, Renvaren.Controls.DetailView.Item).Text = "&Messen"
            CType(DetailView1.Pages(2).PagingItem, Renvaren.Controls.DetailView.Item).Text = "&Abst."
            CType(DetailView1.Pages(3).PagingItem, Renvaren.Controls.DetailView.Item).Text = "Achsa&bs."
            HeaderTitel.LabelAlignment = HorizontalAlignment.Center
            HeaderTitel2.NewLine = True
            HeaderTitel2.ItemWidth = -1
            HeaderTitel2.LabelAlignment = HorizontalAlignment.Center
            Item23.ItemWidth = 40
            Item4.ItemWidth = 40
            Item36.Height += 8
            Item32.Height += 4
            Item5.Height += 4
            Item10.Height += 4
            ' Point number button and box share one row, and the X/Y item is moved onto a new line
            ' beneath them and made visible.
            cmdPNR_1.ItemWidth = 60
            txtPNR_1.ItemWidth = -1
            Item1_XY.NewLine = True
            Item1_XY.ItemWidth = 60
            Item1_XY.Visible = True
            Header1Pkt_Y.LabelAlignment = HorizontalAlignment.Center
            Header1Pkt_Y.LabelWidth = 85
            Header1Pkt_Y.ItemWidth = 90
            Header1Pkt_X.LabelAlignment = HorizontalAlignment.Center
            Header1Pkt_X.LabelWidth = 85
            Header1Pkt_X.ItemWidth = 90
            txtInstrumentenhöhe.NewLine = True
            txtStandpunkthöhe.NewLine = True
            Item40.Visible = False
            txtInstrumentenhöhe.LabelAlignment = HorizontalAlignment.Right
            txtInstrumentenhöhe.LabelWidth = 160
            txtInstrumentenhöhe.ItemWidth = 240
            txtStandpunkthöhe.LabelWidth = 160
            txtStandpunkthöhe.ItemWidth = 240
            HeaderNeupunkte.LabelAlignment = HorizontalAlignment.Center
            ' Four equal 36×29 buttons in one row at y=255, spaced 60 px apart: x = 12, 72, 132,
            ' 192.
            cmdLinksNeu.Size = New Size(36, 29)
            cmdLinksNeu.Location = New Point(12, 255)
            cmdRechtsNeu.Size = New Size(36, 29)
            cmdRechtsNeu.Location = New Point(72, 255)
            cmdHinzu.Size = New Size(36, 29)
            cmdHinzu.Location = New Point(132, 255)
            cmdLöschen.Size = New Size(36, 29)
            cmdLöschen.Location = New Point(192, 255)
            ' Measure buttons are placed in the same four columns as the buttons above; E and GW
            ' both sit at x=192, and all five move 32 px down.
            cmdMessung_W.Left = 12
            cmdMessung_R.Left = 72
            cmdMessung_I.Left = 132
            cmdMessung_E.Left = 192
            cmdMessung_GW.Left = 192
            cmdMessung_E.Top += 32
            cmdMessung_I.Top += 32
            cmdMessung_R.Top += 32
            cmdMessung_W.Top += 32
            cmdMessung_GW.Top += 32
            ' Zero width and NewLine False collapse these three items into the same row, so they
            ' take up no space.
            Item51.ItemWidth = 0
            Item52.ItemWidth = 0
            Item52.NewLine = False
            Item53.ItemWidth = 0
            Item53.NewLine = False
            ' S, R and Z get narrow 11 px labels and a 7 pt Tahoma font, so all three read-outs
            ' fit the narrow screen.
            txtS.LabelWidth = 11
            txtS.ItemWidth = 80
            txtR.LabelWidth = 11
            txtR.ItemWidth = 80
            txtZ.LabelWidth = 11
            txtZ.ItemWidth = 80
            txtS.LabelFont = New Font("Tahoma", 7.0F, FontStyle.Bold)
            txtR.LabelFont = New Font("Tahoma", 7.0F, FontStyle.Bold)
            txtZ.LabelFont = New Font("Tahoma", 7.0F, FontStyle.Bold)
            txtS.TextFont = New Font("Tahoma", 7.0F, FontStyle.Regular)
            txtR.TextFont = New Font("Tahoma", 7.0F, FontStyle.Regular)
            txtZ.TextFont = New Font("Tahoma", 7.0F, FontStyle.Regular)
            Item44.Height += 46
            cmdNeupunktePosition.NewLine = True
            cmdNeupunktePosition.ItemWidth = -1
            txtReflektorhöhe.NewLine = True
            txtReflektorhöhe.ItemWidth = 100
            txtPNR_N.ItemWidth -= 30
            Item44.Height += 2
            Item43.Height += 2
            txtSY.ItemWidth = 120
            txtSY.LabelWidth = 30
            txtABM.ItemWidth = 120
            txtABM.LabelWidth = 30
            txtGST.ItemWidth = 120
            txtGST.LabelWidth = 30
            txtDES.ItemWidth = 120
            txtDES.LabelWidth = 30
            txtKST.ItemWidth = 120
            txtKST.LabelWidth = 30
            cmbOA.ItemWidth = 120
            cmbOA.LabelWidth = 30
            ' The landscape SE and LEH fields are collapsed and hidden, and the portrait-specific
            ' versions are shown in their place.
            txtSE.LabelWidth = 0
            txtSE.ItemWidth = 0
            txtSE.NewLine = False
            txtSE.Visible = False
            txtLEH.LabelWidth = 0
            txtLEH.ItemWidth = 0
            txtLEH.NewLine = False
            txtLEH.Visible = False
            txtSE_Hochformat.Visible = True
            txtLEH_Hochformat.Visible = True
            ItemAGLinienartUnten.Height = 6
            ' The three line-capture buttons all move 47 px down; the narrower arc and line-type
            ' buttons also move left, so the row stays aligned.
            cmdAGLinienfunktion.Font = New Font("Tahoma", 8.0F, FontStyle.Bold)
            cmdAGBogenfunktion.Font = New Font("Tahoma", 8.0F, FontStyle.Bold)
            cmdAGLinienarten.Font = New Font("Tahoma", 8.0F, FontStyle.Regular)
            cmdAGLinienfunktion.Width = 28
            cmdAGLinienfunktion.Top += 47
            cmdAGBogenfunktion.Width = 28
            cmdAGBogenfunktion.Top += 47
            cmdAGBogenfunktion.Left -= 8
            cmdAGLinienarten.Top += 47
            cmdAGLinienarten.Width -= 24
            cmdAGLinienarten.Left -= 16
            cmdAGDialog.Top += 47
            cmdAGDialog.Left -= 40
            HeaderAbsteckung.LabelAlignment = HorizontalAlignment.Center
            HeaderAbsteckungPosition.NewLine = True
            HeaderAbsteckungPosition.ItemWidth = -1
            HeaderAbsteckungPosition.LabelAlignment = HorizontalAlignment.Center
            ' Two 110-wide buttons at x=5 and x=125 leave a 10 px gap: 5 + 110 + 10 = 125.
            cmdAbsteckung_Übernehmen.Size = New Size(110, 29)
            cmdAbsteckung_Übernehmen.Location = New Point(5, 255)
            cmdAbsteckung_Abbrechen.Size = New Size(110, 29)
            cmdAbsteckung_Abbrechen.Location = New Point(125, 255)
            txtPNR_1.ItemWidth = -1
            ItemAbst_XY.NewLine = True
            ItemAbst_XY.ItemWidth = 60
            ItemAbst_XY.Visible = True
            HeaderAbstPkt_Y.LabelAlignment = HorizontalAlignment.Center
            HeaderAbstPkt_Y.LabelWidth = 85
            HeaderAbstPkt_Y.ItemWidth = 90
            HeaderAbstPkt_X.LabelAlignment = HorizontalAlignment.Center
            HeaderAbstPkt_X.LabelWidth = 85
            HeaderAbstPkt_X.ItemWidth = 90
            Item20.Height = 2
            Item31.Height = 4
            Item21.Height = 4
            HeaderAbsteckungStrecke.LabelWidth = 95
            HeaderAbsteckungStrecke.ItemWidth = -1
            HeaderAbsteckungStrecke.LabelAlignment = HorizontalAlignment.Center
            cmdAbsteckung_Anfahren.NewLine = True
            HeaderAbsteckungRichtung.ItemWidth = -1
            Item15.ItemWidth = 115
            Item28.ItemWidth = 115
            ItemPicture_Dummy2.NewLine = True
            ' The spacer width is copied from Item15 (115), so the picture row lines up with the
            ' column above it.
            ItemPicture_Dummy2.ItemWidth = Item15.ItemWidth
            txtAbsteckung_RH.ItemWidth = 90
            txtAbsteckung_LEH.ItemWidth = 90
            ' The SE field copies the LEH field's label width and its item width of 90, so the two
            ' stakeout fields line up.
            txtAbsteckung_SE.LabelWidth = txtAbsteckung_LEH.LabelWidth
            txtAbsteckung_SE.ItemWidth = txtAbsteckung_LEH.ItemWidth
            cmdAbsteckung_R.Top += 55
            cmdAbsteckung_I.Top += 55
            cmdAbsteckung_R.Left -= 8
            cmdAbsteckung_I.Left -= 8
            cmdAbsteckung_T.Top += 55
            cmdAbsteckung_T.Left -= 8
            Item39.ItemWidth = 0
            HeaderAbsteckungDZPic.NewLine = True
            HeaderAchsabsteckung.LabelAlignment = HorizontalAlignment.Center
            HeaderAchsabsteckung2.NewLine = True
            HeaderAchsabsteckung2.ItemWidth = -1
            HeaderAchsabsteckung2.LabelAlignment = HorizontalAlignment.Center
            ' Axis stakeout OK and Cancel use the same 110-wide, 10 px-gap layout at y=255 as the
            ' stakeout buttons.
            cmdSG_OK.Size = New Size(110, 29)
            cmdSG_OK.Location = New Point(5, 255)
            cmdSG_Abbrechen.Size = New Size(110, 29)
            cmdSG_Abbrechen.Location = New Point(125, 255)
            txtSG_Punkt_A.ItemWidth = -1
            ItemSGA_XY.NewLine = True
            ItemSGA_XY.ItemWidth = 60
            ItemSGA_XY.Visible = True
            HeaderAPkt_Y.LabelAlignment = HorizontalAlignment.Center
            HeaderAPkt_Y.LabelWidth = 85
            HeaderAPkt_Y.ItemWidth = 90
            HeaderAPkt_X.LabelAlignment = HorizontalAlignment.Center
            HeaderAPkt_X.LabelWidth = 85
            HeaderAPkt_X.ItemWidth = 90
            txtSG_Punkt_E.ItemWidth = -1
            ItemSGE_XY.NewLine = True
            ItemSGE_XY.ItemWidth = 60
            ItemSGE_XY.Visible = True
            HeaderEPkt_Y.LabelAlignment = HorizontalAlignment.Center
            HeaderEPkt_Y.LabelWidth = 85
            HeaderEPkt_Y.ItemWidth = 90
            HeaderEPkt_X.LabelAlignment = HorizontalAlignment.Center
            HeaderEPkt_X.LabelWidth = 85
            HeaderEPkt_X.ItemWidth = 90
            HeaderSG_Länge.LabelWidth = 50
            HeaderSG_Winkel.LabelWidth = 50
            HeaderSG_Länge.ItemWidth = 120
            HeaderSG_Strecke.LabelWidth = 50
            HeaderSG_Strecke.ItemWidth = 120
            ' Shorter labels such as "Richt.:" and "Soll X:" fit the 50 px label width used in
            ' this section.
            HeaderSG_Richtung.Label = "Richt.:"
            HeaderSG_Richtung.LabelWidth = 50
            txtSG_Sollwert_X.Label = "Soll X:"
            txtSG_Sollwert_X.LabelWidth = 50
            txtSG_Sollwert_X.ItemWidth = 120
            txtSG_Sollwert_Y.Label = "Soll Y:"
            txtSG_Sollwert_Y.LabelWidth = 50
            txtSG_Sollwert_Y.ItemWidth = 120
            txtSG_Sollwert_Z.Label = "Soll Z:"
            txtSG_Sollwert_Z.LabelWidth = 50
            txtSG_Sollwert_Z.ItemWidth = 120
            Item13.Height -= 4
            Item14.Height -= 4
            Item54.Height -= 4
            Item24.Height -= 4
            ' The axis-stakeout measurement panel gets a fixed size of 190×280.
            pnlAchsabsteckung_Messwerte.Size = New Size(190, 280)
            ' The integer is cast to the control library's item style enumeration; the same
            ' pattern with 1 is used for the coordinate headers below.
            Header_pnl_SG_PNR.Style = CType(2, Renvaren.Controls.DetailView.RenvarenItemStyle)
            Header_pnl_SG_PNR.LabelAlignment = HorizontalAlignment.Center
            Header_pnl_SG_PNR.TextAlign = HorizontalAlignment.Center
            cmbAchse.ItemWidth = -1
            ' Three 70×19 axis buttons at y=60, spaced 80 px apart: x = 5, 85, 165.
            cmdAchse_Hinzu.Size = New Size(70, 19)
            cmdAchse_Hinzu.Location = New Point(5, 60)
            cmdAchse_Löschen.Size = New Size(70, 19)
            cmdAchse_Löschen.Location = New Point(85, 60)
            cmdAchse_Maße.Size = New Size(70, 19)
            cmdAchse_Maße.Location = New Point(165, 60)
            Item55.Height += 32
            Item26.Height = 8
            Item27.Height += 4
            Item41.Height += 2
            ' Each coordinate and difference row pairs a 10 px picture item with a header that
            ' takes the rest of the row, with a right-aligned 30 px label.
            Header_pnl_SG_Y_Pic.ItemWidth = 10
            Header_pnl_SG_Y.Style = CType(1, Renvaren.Controls.DetailView.RenvarenItemStyle)
            Header_pnl_SG_Y.TextAlign = HorizontalAlignment.Left
            Header_pnl_SG_Y.LabelAlignment = HorizontalAlignment.Right
            Header_pnl_SG_Y.LabelWidth = 30
            Header_pnl_SG_Y.ItemWidth = -1
            Header_pnl_SG_X.Style = CType(1, Renvaren.Controls.DetailView.RenvarenItemStyle)
            Header_pnl_SG_X.TextAlign = HorizontalAlignment.Left
            Header_pnl_SG_X.LabelAlignment = HorizontalAlignment.Right
            Header_pnl_SG_X.LabelWidth = 30
            Header_pnl_SG_X.ItemWidth = -1
            Header_pnl_SG_Z.Style = CType(1, Renvaren.Controls.DetailView.RenvarenItemStyle)
            Header_pnl_SG_Z.TextAlign = HorizontalAlignment.Left
            Header_pnl_SG_Z.LabelAlignment = HorizontalAlignment.Right
            Header_pnl_SG_Z.LabelWidth = 30
            Header_pnl_SG_Z.ItemWidth = -1
            Header_pnl_SG_X_Pic_Dummy.NewLine = True
            Header_pnl_SG_X_Pic_Dummy.Visible = True
            Header_pnl_SG_X_Pic_Dummy.ItemWidth = 10
            Header_pnl_SG_Z_Pic_Dummy.NewLine = True
            Header_pnl_SG_Z_Pic_Dummy.Visible = True
            Header_pnl_SG_Z_Pic_Dummy.ItemWidth = 10
            Header_pnl_SG_dY_Pic.ItemWidth = 10
            Header_pnl_SG_dY.Style = CType(1, Renvaren.Controls.DetailView.RenvarenItemStyle)
            Header_pnl_SG_dY.TextAlign = HorizontalAlignment.Left
            Header_pnl_SG_dY.LabelAlignment = HorizontalAlignment.Right
            Header_pnl_SG_dY.LabelWidth = 30
            Header_pnl_SG_dY.ItemWidth = -1
            Header_pnl_SG_dX_Pic.ItemWidth = 10
            Header_pnl_SG_dX.Style = CType(1, Renvaren.Controls.DetailView.RenvarenItemStyle)
            Header_pnl_SG_dX.TextAlign = HorizontalAlignment.Left
            Header_pnl_SG_dX.LabelAlignment = HorizontalAlignment.Right
            Header_pnl_SG_dX.LabelWidth = 30
            Header_pnl_SG_dX.ItemWidth = -1
            Header_pnl_SG_dZ_Pic.ItemWidth = 10
            Header_pnl_SG_dZ.Style = CType(1, Renvaren.Controls.DetailView.RenvarenItemStyle)
            Header_pnl_SG_dZ.TextAlign = HorizontalAlignment.Left
            Header_pnl_SG_dZ.LabelAlignment = HorizontalAlignment.Right
            Header_pnl_SG_dZ.LabelWidth = 30
            Header_pnl_SG_dZ.ItemWidth = -1
            Header_pnl_SG_dX_Pic.NewLine = True
            Header_pnl_SG_dZ_Pic.NewLine = True
            Item45.NewLine = True
            ItemÜbernehmenFrage.Text = "Meßwerte übernehmen?"
            Header_pnl_SG_VerbesserungPic.NewLine = True
            ' The "measure again" button spans the row at y=210, at the same position as the first
            ' of the O/I/T buttons (x = 5, 78, 156). OK and Cancel sit below at y=245, 85 px wide,
            ' 10 px apart.
            cmdAchsabsteckung_Meßwerte_neu_Messen.Size = New Size(180, 29)
            cmdAchsabsteckung_Meßwerte_neu_Messen.Location = New Point(5, 210)
            cmdAchsabsteckung_O.Location = New Point(5, 210)
            cmdAchsabsteckung_I.Location = New Point(78, 210)
            cmdAchsabsteckung_T.Location = New Point(156, 210)
            cmdAchsabsteckung_Meßwerte_OK.Size = New Size(85, 29)
            cmdAchsabsteckung_Meßwerte_OK.Location = New Point(5, 245)
            cmdAchsabsteckung_Meßwerte_Abbrechen.Size = New Size(85, 29)
            cmdAchsabsteckung_Meßwerte_Abbrechen.Location = New Point(100, 245)
        End If

        ' From here on the code runs in both orientations.
        cmdAbsteckung_Anfahren.TextBackColor = Color.Transparent
        Funktionen.Combobox_Liste_OA_Füllen(cmbOA)
        ' AndAlso stops before Modul_Kanalprisma is read when there is no license object; any
        ' non-zero module value adds the sewer point code.
        If Globale_Objekte.Lizenz IsNot Nothing AndAlso Globale_Objekte.Lizenz.Modul_Kanalprisma <> 0 Then
            cmbPunktcode.Add("Kanalpunkt")
        End If

        ' Scaling runs only after the designer layout and any portrait changes have been applied.
        Funktionen.Skalieren(Me, 0, 0)
        ImageList_Pfeile = Funktionen.Skaliere_ImageList(ImageList_Pfeile, 0, 0)

        ' Field labels come from the INI file; the stakeout SY label copies txtSY's label, so both
        ' always show the same text.
        txtSY.Label = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Beschriftung_SY)
        txtABM.Label = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Beschriftung_ABM)
        txtDES.Label = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Beschriftung_DES)
        txtGST.Label = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Beschriftung_GST)
        txtAbsteckung_SY.Label = txtSY.Label

        ' The R buttons use the O image, and the T buttons use the TR image; each button keeps its
        ' image in ImageDefault.
        cmdMessung_R.ImageDefault = My.Resources.GIM_BTN_O_farbig128
        cmdMessung_E.ImageDefault = My.Resources.GIM_BTN_E_farbig128
        cmdMessung_I.ImageDefault = My.Resources.GIM_BTN_I_farbig128
        cmdMessung_W.ImageDefault = My.Resources.GIM_BTN_W_farbig128
        cmdMessung_GW.ImageDefault = My.Resources.GIM_BTN_X_farbig128
        cmdAbsteckung_I.ImageDefault = My.Resources.GIM_BTN_I_farbig128
        cmdAbsteckung_R.ImageDefault = My.Resources.GIM_BTN_O_farbig128
        cmdAbsteckung_T.ImageDefault = My.Resources.GIM_BTN_TR_farbig128
        cmdAchsabsteckung_I.ImageDefault = My.Resources.GIM_BTN_I_farbig128
        cmdAchsabsteckung_O.ImageDefault = My.Resources.GIM_BTN_O_farbig128
        cmdAchsabsteckung_T.ImageDefault = My.Resources.GIM_BTN_TR_farbig128
        cmdGW_Messung_I.ImageDefault = My.Resources.GIM_BTN_I_farbig128
        cmdGW_Messung_O.ImageDefault = My.Resources.GIM_BTN_O_farbig128
        cmdGW_Messung_W.ImageDefault = My.Resources.GIM_BTN_W_farbig128

        ' The list is rebuilt with a single 128×128 settings image at index 0.
        ImageList_Messbutton_Spezialfunktionen.Images.Clear()
        ImageList_Messbutton_Spezialfunktionen.ImageSize = New Size(128, 128)
        ImageList_Messbutton_Spezialfunktionen.Images.Add(My.Resources.Settings_128)

        ' The order is fixed: index 0 is down, 1 is left, 2 is right and 3 is up, so any
        ' index-based lookup depends on it.
        ImageList_Pfeile.Images.Clear()
        ImageList_Pfeile.ImageSize = New Size(64, 64)
        ImageList_Pfeile.Images.Add(My.Resources.Pfeil_runter_64)
        ImageList_Pfeile.Images.Add(My.Resources.Pfeil_links_64)
        ImageList_Pfeile.Images.Add(My.Resources.Pfeil_rechts_64)
        ImageList_Pfeile.Images.Add(My.Resources.Pfeil_hoch_64)

        ' Runs after scaling, so the 27 px offset is multiplied by the horizontal scale factor;
        ' e.g. a factor of 2 moves each button 54 px left.
        cmdLinksNeu.Left -= 27 * Globale_Objekte.Skalierungsfaktor_X
        cmdRechtsNeu.Left -= 27 * Globale_Objekte.Skalierungsfaktor_X
        cmdLöschen.Left -= 27 * Globale_Objekte.Skalierungsfaktor_X
        cmdHinzu.Left -= 27 * Globale_Objekte.Skalierungsfaktor_X
        cmdFoto.Left -= 27 * Globale_Objekte.Skalierungsfaktor_X
        cmdAbsteckung_Übernehmen.Left -= 27 * Globale_Objekte.Skalierungsfaktor_X
        cmdAbsteckung_Abbrechen.Left -= 27 * Globale_Objekte.Skalierungsfaktor_X

        cmdFoto.ImageDefault = My.Resources.Camera

        ' The S, R and Z values are drawn in the view's disabled text colour, so they read as
        ' display-only.
        txtS.TextForeColor = DetailView1.DisabledForeColor
        txtR.TextForeColor = DetailView1.DisabledForeColor
        txtZ.TextForeColor = DetailView1.DisabledForeColor
    End Sub

End Class 'PolarPunktberechnung
