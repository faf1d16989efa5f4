' Holds the point-matrix form's state for point selection and the area-calculation special modes,
' builds the form, and handles zooming and the graphic's activate and close handling. The
' constructor adapts the layout for portrait screens and then calls ReInit, which resets zoom,
' scroll and selection state and hands the points to picGrafik.CtrlPunktmatrix1. Zoom and scroll
' changes are split across calls: ReInit only records the zoom factor to keep, and the
' Activated/Shown handler applies it once and then re-centres on the chosen points. Closing stores
' scroll position, zoom and screen width through setParameter and clears the special modes and
' calculation-zoom lists so the next ReInit starts clean.
Option Strict On : Option Explicit On

Imports MideVo
Imports MideVo.Berechnung.Typdefinitionen
Imports NorbeTia.Punktspeicher

Imports Renvaren.Controls.DetailView

Partial Public Class frmPunktmatrix
    Inherits MideVo_Controls.Form

    'Steuerelemente:
#Region "Steuerelemente"
#End Region

    'Variablen:
#Region "Variablen"

    ''' <summary>
    ''' A point the user picked in point selection mode: the graphic's point and whether its old
    ''' (ALT) position was taken.
    ''' </summary>
    Public Class Gewählter_Punkt
        Public eg As Punktmatrix.Punkt
        Public ist_Altpunkt As Boolean
    End Class

    ''' <summary>
    ''' Cleared on every ReInit; the Activated handler reads it with a 1-based position, indexing
    ''' with _Punktwahl_Aktuelle_Position - 1.
    ''' </summary>
    Private _Punktwahl_Gewählte_Punkte As New List(Of Gewählter_Punkt)

    ''' <summary>
    ''' 1-based position in the chosen-point list, taken from ReInit's Punktwahl_aktuelle_Position
    ''' argument.
    ''' </summary>
    Public ReadOnly Property Punktwahl_Aktuelle_Position As Integer
        Get
            Return _Punktwahl_Aktuelle_Position
        End Get
    End Property

    ''' <summary>
    ''' Hands out the form's own list reference, so callers that add or remove entries change the
    ''' form's selection state directly.
    ''' </summary>
    Public ReadOnly Property Punktwahl_Gewählte_Punkte As List(Of Gewählter_Punkt)
        Get
            Return _Punktwahl_Gewählte_Punkte
        End Get
    End Property

    ''' <summary>
    ''' Both special-mode flags are reset to False on Closing; while either is True, the Activated
    ''' handler jumps to the chosen point at the current position and redraws the selection.
    ''' </summary>
    Private _Spezialmodus_Flächenberechnung_Einzelpunkt As Boolean = False
    Private _Spezialmodus_Flächenberechnung_mehrere_Punkte As Boolean = False 'Gibt an, ob der Spezialmodus für mehrere Punkte aktiviert ist
    Private _Spezialmodus_Flächenberechnung_Einzelpunkt_Bearbeiten_Index As Integer = 1

    Public Property Spezialmodus_Flächenberechnung_Einzelpunkt As Boolean
        Get
            Return _Spezialmodus_Flächenberechnung_Einzelpunkt
        End Get
        Set(value As Boolean)
            _Spezialmodus_Flächenberechnung_Einzelpunkt = value
        End Set
    End Property

    Public Property Spezialmodus_Flächenberechnung_mehrere_Punkte As Boolean
        Get
            Return _Spezialmodus_Flächenberechnung_mehrere_Punkte
        End Get
        Set(value As Boolean)
            _Spezialmodus_Flächenberechnung_mehrere_Punkte = value
        End Set
    End Property

    Public Property Spezialmodus_Flächenberechnung_Einzelpunkt_Bearbeiten_Index As Integer
        Get
            Return _Spezialmodus_Flächenberechnung_Einzelpunkt_Bearbeiten_Index
        End Get
        Set(value As Integer)
            _Spezialmodus_Flächenberechnung_Einzelpunkt_Bearbeiten_Index = value
        End Set
    End Property

    ''' <summary>
    ''' Cleared on Closing through the property, so the list cleared is whichever one the setter
    ''' last assigned.
    ''' </summary>
    Private _Sonderfall_TrafoAnzeige_AktivePasspunktnummern As New List(Of String)

    Public Property Sonderfall_TrafoAnzeige_AktivePasspunktnummern As List(Of String)
        Get
            Return _Sonderfall_TrafoAnzeige_AktivePasspunktnummern
        End Get
        Set(value As List(Of String))
            _Sonderfall_TrafoAnzeige_AktivePasspunktnummern = value
        End Set
    End Property

    ''' <summary>
    ''' False means a kept zoom factor still waits to be applied: ReInit sets it when
    ''' Letzte_Zoomstufe_beibehalten is True, and the Activated handler applies _Letzte_Zoomstufe
    ''' once and sets it back to True.
    ''' </summary>
    Private _Letzte_Zoomstufe_wiederhergestellt As Boolean = True

    ''' <summary>
    ''' Re-read from the INI on every ReInit; only the value "1" turns it on.
    ''' </summary>
    Private _Farbe_anhand_DES As Boolean = False 'Soll die Zeichenfarbe anhand des DES ermittelt wurden

    Private _Punktwahl_StartPosition As Integer = 0
    Private _Punktwahl_Berechnungsart As Berechnung.Typdefinitionen = Berechnung.Typdefinitionen.Dateibeginn

    Private _Scroll_Cursor_Divident As Integer = 400

    ''' <summary>
    ''' Captured once, when the form instance is created.
    ''' </summary>
    Private _letztes_Projekt As String = Projektname

    'Berechnungszoom

    Private _Linienart_aktuell As String = ""

    Private s_Linie_PLUS_MouseDown As New Stopwatch
    Private s_Linie_MINUS_MouseDown As New Stopwatch
    Private s_PositionAktuell_MouseDown As New Stopwatch

#End Region

    'Sub New:
    '========
#Region "sub New"
    ''' <summary>
    ''' Both parameters are optional, so a form built without points or a selection count opens in
    ''' plain display mode with zoom factor 1.
    ''' </summary>
    Public Sub New(Optional Punkte As List(Of GEO_mobile.Punkt) = Nothing, Optional Punktwahl_Anzahl As Integer = 0)
        MyBase.New()

        InitializeComponent()

        'Für Einstellungen:
        PanelEinstellungen.Dock = DockStyle.Fill

        ' The search list is stretched to end at the cancel button's right edge, e.g. with Right =
        ' 230 its width becomes 230 - 70 = 160.
        lvPNR_Suche.Left = 70
        lvPNR_Suche.Width = cmdEinstellungen_Abbrechen.Right - lvPNR_Suche.Left
        lvPNR_Suche.HideSelection = False
        lvPNR_Suche.MultiSelect = False

        'Für Hochformat-Bildschirme:
        If ist_Hochformat_Bildschirm() = True Then

            ' Width and height are swapped so the graphic fits the portrait screen.
            picGrafik.Size = New Size(picGrafik.Height, picGrafik.Width)

            LabelPNR.Font = New Font("Tahoma", 7, FontStyle.Bold)
            LabelPNR.Top += 40

            'ImageButtons drehen und umsetzen:
            For a As Integer = 0 To Controls.Count - 1
                ' Only direct children of the form are checked. Each image button takes its old Y
                ' as X, moves to Y = 279 and gets width and height swapped, e.g. a 30x60 button at
                ' (200, 40) ends up 60x30 at (40, 279).
                If TypeOf Controls(a) Is MideVo_Controls.ImageButton_MideVo Then
                    With Controls(a)
                        .Location = New Point(.Location.Y, 279)
                        .Size = New Size(.Size.Height, .Size.Width)
                    End With
                End If
            Next

            'Für die Punktmatrix:
            chkLinien_Anzeigen.NewLine = True
            chkLinien_Anzeigen.LabelWidth = chkPNR_Anzeigen.LabelWidth

            chkFlächen_Anzeigen.NewLine = True
            chkFlächen_Anzeigen.LabelWidth = chkPNR_Anzeigen.LabelWidth

            Item2.Visible = False

            chkPNR_Kürzen.Label = "PNR kürzen:"
            chkPNR_Kürzen.Text = ""
            chkPNR_Kürzen.ItemWidth = 135

            txtPNR_Anzahl_Stellen.LabelWidth = 60

            cmbAltNeu_Vorwahl.ItemWidth = -1

            chkAnzeigen_Neu.NewLine = True
            chkAnzeigen_Neu.Style = CType(1, RenvarenItemStyle)
            chkAnzeigen_Neu.LabelWidth = 100

            chkAlternative_LSTs.Text = "ggf. alternative LSTs anz."
            chkBerechnungspunkteMarkieren.Text = "Punkte aus Ber. einfärben"

            cmbAltbestand.ItemWidth = -1

            With Item5
                'PNR Suche
                .Height += 8
            End With

            With Item8
                .Height += 8
            End With

            With Item7
                .Height += 8
            End With

            With Item4
                .Height += 8
            End With

            'Punktsuche (Punktliste u.ä.)
            lvPNR_Suche.Left = 2
            ' Left was set to 2 just above, so the width becomes 240 - 2 * 2 = 236.
            With lvPNR_Suche
                .Top += 78
                lvPNR_Suche.Width = 240 - lvPNR_Suche.Left * 2
            End With

            'nur für die Spalte
            With ColumnHeader1
                .Width += 30
            End With

            'Relevant für die Einstellungen:
            'OK und Abbrechen
            With cmdEinstellungen_OK
                .Left -= 80
                .Top += 80
            End With
            With cmdEinstellungen_Abbrechen
                .Left -= 80
                .Top += 80
            End With

        End If 'Ende - Für Hochformat-Bildschirme

        ' Runs after every layout change, with all other options left at their defaults: zoom
        ' factor 1, scroll position cleared, no lines drawn, calculation type Dateibeginn.
        ReInit(Punkte, Punktwahl_Anzahl)

        ' Lets the form receive key events before the focused control does.
        KeyPreview = True

    End Sub
#End Region


    'Init und ReInit (Aktion, Punktwahl und Fenster auf Startposition):
    '================================================================
#Region "ReInit"

    ''' <summary>
    ''' Resets zoom handling, hands the points to the matrix control, then sets up selection mode.
    ''' The remaining steps depend on this order: the point search runs after the new points are
    ''' set, and the first selection prompt comes last.
    ''' </summary>
    Public Sub ReInit(Punkte As List(Of GEO_mobile.Punkt), Optional Punktwahl_Anzahl As Integer = 0,
                      Optional Letzte_Zoomstufe_beibehalten As Boolean = False, Optional Punktwahl_Linien_ziehen As Boolean = False,
                      Optional beliebige_Anzahl_bis_zum_Maximum As Boolean = False, Optional Hinzu_Button_Beschriftungen() As String = Nothing,
                      Optional Punktwahl_aktuelle_Position As Integer = 0, Optional Punktwahl_Berechnungsart As Berechnung.Typdefinitionen = Berechnung.Typdefinitionen.Dateibeginn)

        ' The wait cursor is only set once loading of forms has finished; Cursor_Default at the
        ' end restores it.
        If Forms_laden_abgeschlossen = True Then Cursor_Waitcursor()

        ' When keeping the zoom, only the current factor is remembered here and the restore is
        ' deferred to the Activated handler; otherwise the factor drops to 1 and the saved scroll
        ' position is discarded.
        If Letzte_Zoomstufe_beibehalten = True Then
            _Letzte_Zoomstufe_wiederhergestellt = False
            _Letzte_Zoomstufe = picGrafik.CtrlPunktmatrix1.Zoom_Faktor
        Else
            _Letzte_Zoomstufe_wiederhergestellt = True
            _Letzte_Zoomstufe = 1
            _Letzte_Scrollposition = Nothing
        End If

        _Farbe_anhand_DES = (MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.Grafik_Farbe_anhand_DES) = "1")

        ' The points handed in are read anew (the constructor's ReInit without points has used the flag up).
        picGrafik.CtrlPunktmatrix1.Punkte_aus_Punktspeicher_ermitteln = True
        ' The control is told whether zoom restoration is already settled, which is True whenever
        ' the zoom is not being kept.
        picGrafik.CtrlPunktmatrix1.ReInit(Punkte, _Letzte_Zoomstufe_wiederhergestellt, Punktwahl_Berechnungsart)

        _Hinzu_Button_Beschriftungen = Hinzu_Button_Beschriftungen

        picGrafik.CtrlPunktmatrix1.Punktwahl_Linien_ziehen = Punktwahl_Linien_ziehen
        picGrafik.CtrlPunktmatrix1.Punktwahl_Anzahl = Punktwahl_Anzahl

        ' The add button only appears in selection mode; the back button is always shown.
        cmdHinzu.Visible = (Punktwahl_Anzahl > 0)
        cmdZurück.Visible = True

        ' A count of 0, the default, means plain display with no selection prompt.
        _Punktwahl_Modus = (Punktwahl_Anzahl > 0)
        _Punktwahl_Anzahl = Punktwahl_Anzahl

        _Punktwahl_Aktuelle_Position = Punktwahl_aktuelle_Position
        _Punktwahl_StartPosition = Punktwahl_aktuelle_Position
        _Punktwahl_Berechnungsart = Punktwahl_Berechnungsart

        ' Both the form's list and the control's selected-ID list are emptied, so a new selection
        ' never mixes with the previous one.
        _Punktwahl_Gewählte_Punkte.Clear()
        picGrafik.CtrlPunktmatrix1.Punktwahl_bisher_selektiert_IDs.Clear()

        cmdLinie_PLUS_Checked(False)
        cmdLinie_MINUS_Checked(False)

        picGrafik.CtrlPunktmatrix1.Punktsuche()

        If _Punktwahl_Modus = True Then
            Punktwahl_Wähle_nächsten_Punkt()
        End If

        Cursor_Default()

    End Sub

#End Region

#Region "Zoom (Bereich)"

    Private Sub cmdZoomBereich_CheckStateChanged(sender As Object, e As EventArgs) Handles cmdZoomBereich.CheckStateChanged
        ' The control's area-zoom mode mirrors the button's check state.
        picGrafik.CtrlPunktmatrix1.Zoom_Bereich_Modus = cmdZoomBereich.Checked

        ' Focus goes back to the graphic only if the user unchecked the button while it had focus;
        ' unchecking from code, as in ZoomBereich_UnCheck, leaves focus where it is.
        If cmdZoomBereich.Focused = True AndAlso cmdZoomBereich.Checked = False Then
            picGrafik.Focus()
        End If
    End Sub

    Public Sub ZoomBereich_UnCheck()
        cmdZoomBereich.Checked = False
    End Sub

    ''' <summary>
    ''' Each zoom button first leaves area-zoom mode and then refreshes the scale display after the
    ''' zoom.
    ''' </summary>
    Private Sub cmdZoomPlus_Click(sender As Object, e As EventArgs) Handles cmdZoomPlus.Click
        cmdZoomBereich.Checked = False
        picGrafik.CtrlPunktmatrix1.Zoom_vergrößern()
        Maßstab_aktualisieren()
    End Sub

    Private Sub cmdZoomMinus_Click(sender As Object, e As EventArgs) Handles cmdZoomMinus.Click
        cmdZoomBereich.Checked = False
        picGrafik.CtrlPunktmatrix1.Zoom_verkleinern()
        Maßstab_aktualisieren()
    End Sub

    ''' <summary>
    ''' Returns to factor 1, rebuilds the display, refreshes the scale and only then centres the
    ''' graphic, so centring uses the rebuilt size.
    ''' </summary>
    Private Sub cmdZoomAusgang_Click(sender As Object, e As EventArgs) Handles cmdZoomAusgang.Click
        cmdZoomBereich.Checked = False
        picGrafik.CtrlPunktmatrix1.Zoom_Faktor = 1

        picGrafik.CtrlPunktmatrix1.Anzeige_neu_aufbauen(False)
        Maßstab_aktualisieren()

        picGrafik.CtrlPunktmatrix1.Zentriere_Mittelpunkt_der_Grafik()
    End Sub

#End Region

#Region "Events allgemein und für ribMenu"

    ''' <summary>
    ''' Handles both Shown and every later activation; _Activated_unterbinden suppresses the whole
    ''' handler until Closing resets it.
    ''' </summary>
    Private Sub frmPunktmatrix_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated, Me.Shown
        Try

            If _Activated_unterbinden = True Then
                Exit Sub
            End If

            ' Applies a zoom kept by ReInit exactly once; the flag is set first so a later
            ' activation does not apply it again.
            If _Letzte_Zoomstufe_wiederhergestellt = False Then
                _Letzte_Zoomstufe_wiederhergestellt = True
                picGrafik.CtrlPunktmatrix1.Zoom_Faktor = _Letzte_Zoomstufe

                picGrafik.CtrlPunktmatrix1.Anzeige_neu_aufbauen(True)
                picGrafik.CtrlPunktmatrix1.Scrolling_Wiederherstellen_Position = _Letzte_Scrollposition

            End If

            Maßstab_aktualisieren()

            If (Spezialmodus_Flächenberechnung_Einzelpunkt = True OrElse Spezialmodus_Flächenberechnung_mehrere_Punkte = True) Then

                ' The position is 1-based: with three chosen points and position 2, the view jumps
                ' to the second point's number, and the jump result becomes the scroll position to
                ' restore.
                If _Punktwahl_Gewählte_Punkte.Count > 0 AndAlso _Punktwahl_Aktuelle_Position <= _Punktwahl_Gewählte_Punkte.Count Then

                    picGrafik.CtrlPunktmatrix1.Scrolling_Wiederherstellen_Position = Nothing

                    picGrafik.CtrlPunktmatrix1.Scrolling_Wiederherstellen_Position = picGrafik.CtrlPunktmatrix1.Springe_zu_PNR(_Punktwahl_Gewählte_Punkte(_Punktwahl_Aktuelle_Position - 1).eg.Punktnummer, True, False)

                    picGrafik.CtrlPunktmatrix1.Punktwahl_neu_zeichnen(_Punktwahl_Aktuelle_Position)

                End If

            End If

            ' The calculation zoom runs only while its button is enabled and checked; the
            ' resulting scroll position is kept for restoring.
            If cmdBerechnungszoom.Enabled = True AndAlso cmdBerechnungszoom.Checked = True Then
                picGrafik.CtrlPunktmatrix1.Berechnungszoom_durchführen()

                _Letzte_Scrollposition = picGrafik.Panel1.AutoScrollPosition

                picGrafik.CtrlPunktmatrix1.Scrolling_Wiederherstellen_Position = _Letzte_Scrollposition
            End If

            ' Once points are chosen, the calculation-zoom button is hidden and disabled, so the
            ' block above no longer runs on later activations.
            If _Punktwahl_Gewählte_Punkte.Count > 0 Then
                cmdBerechnungszoom.Visible = False
                cmdBerechnungszoom.Enabled = False

                picGrafik.CtrlPunktmatrix1.Zentriert = True
                _Projekt_wurde_gewechselt = False
                ' Several points are all fitted into view through the calculation zoom, e.g. three
                ' chosen points give three numbers in pn, and the list is cleared afterwards. A
                ' single point is simply jumped to.
                If _Punktwahl_Gewählte_Punkte.Count > 1 Then
                    Dim pn As New List(Of String)

                    For a As Integer = 0 To _Punktwahl_Gewählte_Punkte.Count - 1
                        pn.Add(_Punktwahl_Gewählte_Punkte(a).eg.Punktnummer)
                    Next

                    Berechnungszoom_initialisiere_Punkte(pn)

                    picGrafik.CtrlPunktmatrix1.Berechnungszoom_durchführen()
                    picGrafik.CtrlPunktmatrix1.Berechnungszoom_zu_berücksichtigende_Punkte.Clear()

                Else
                    picGrafik.CtrlPunktmatrix1.Springe_zu_PNR(_Punktwahl_Gewählte_Punkte(0).eg.Punktnummer, False, True)
                End If

                _Letzte_Scrollposition = picGrafik.Panel1.AutoScrollPosition

                picGrafik.CtrlPunktmatrix1.Scrolling_Wiederherstellen_Position = _Letzte_Scrollposition
            End If

            ' The project-change flag is cleared just above whenever points are chosen, so
            ' centring after a project change happens only without a selection.
            If _Projekt_wurde_gewechselt = True Then
                picGrafik.CtrlPunktmatrix1.Projektwechsel_zentriere_Grafik = True
                _Projekt_wurde_gewechselt = False
            End If

            Toolbar_Buttons_anzeigen(0)

            ' The current position is shown only while its button is checked and GPS data is
            ' available, either from a connected antenna or read from a file.
            picGrafik.CtrlPunktmatrix1.aktuelle_Position_anzeigen = cmdPositionAktuell.Checked AndAlso ((GPS_Antenne IsNot Nothing AndAlso GPS_Antenne.Antenne_verbunden) OrElse GPS_Daten_werden_aus_Datei_eingelesen)

        Catch ex As Exception
            ' Errors are shown in a dialog and not rethrown, so activation continues with whatever
            ' state was reached.
            Fehlerdialog(ex, "Fehler beim Initialisieren der Grafik!")
        End Try

    End Sub

    ''' <summary>
    ''' Saves scroll position, zoom factor and screen width as strings through setParameter, stores
    ''' line changes, then resets special modes, area zoom, calculation-zoom lists and position
    ''' display.
    ''' </summary>
    Private Sub frmPunktmatrix_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        _Letzte_Scrollposition = picGrafik.Panel1.AutoScrollPosition

        Globale_Objekte.SQL_Datenbankzugriff.setParameter("Grafik_Position_X", CStr(_Letzte_Scrollposition.X))
        Globale_Objekte.SQL_Datenbankzugriff.setParameter("Grafik_Position_Y", CStr(_Letzte_Scrollposition.Y))
        Globale_Objekte.SQL_Datenbankzugriff.setParameter("Grafik_Zoom", CStr(picGrafik.CtrlPunktmatrix1.Zoom_Faktor))

        Globale_Objekte.SQL_Datenbankzugriff.setParameter("Grafik_Breite", CStr(Bildschirm_width()))

        picGrafik.CtrlPunktmatrix1.Linien_Änderungen_speichern()

        _Spezialmodus_Flächenberechnung_Einzelpunkt = False
        _Spezialmodus_Flächenberechnung_mehrere_Punkte = False
        _Punktwahl_Berechnungsart = Berechnung.Typdefinitionen.Dateibeginn

        cmdZoomBereich.Checked = False

        cmdBerechnungszoom.Visible = False
        cmdBerechnungszoom.Enabled = False

        picGrafik.CtrlPunktmatrix1.Berechnungszoom_Linien.Clear()
        picGrafik.CtrlPunktmatrix1.Berechnungszoom_zu_berücksichtigende_Punkte.Clear()
        picGrafik.CtrlPunktmatrix1.Berechungszoom_PNR_und_Punktcode.Clear()

        ' Set back to True so the next ReInit reads its points anew.
        picGrafik.CtrlPunktmatrix1.Punkte_aus_Punktspeicher_ermitteln = True

        If picGrafik.CtrlPunktmatrix1.aktuelle_Position_anzeigen = True Then
            picGrafik.CtrlPunktmatrix1.aktuelle_Position_anzeigen = False
        End If

        If _Compass_durch_Punktmatrix_geöffnet = True Then
            _Compass_durch_Punktmatrix_geöffnet = False
        End If

        MideVo_Controls.Form.Letzte_Location_zentriert_zurücksetzen()

        myMDIParentform.Tastatur_anzeigen(True)
        Sonderfall_TrafoAnzeige_AktivePasspunktnummern.Clear()

        ' Re-enables the Activated handler for the next time the form is shown.
        _Activated_unterbinden = False
    End Sub

#End Region

End Class
