' Dialog control for a GNSS arc intersection: from a given point P1, the user measures a second
' point P2, enters the distances S1 and S2, and the control intersects the two circles. A second
' tab instead offsets P1 by a distance along the sun angle or toward a chosen reference point. A
' timer keeps pulling NMEA sentences from the receiver, or in an F2 test mode from a recorded
' file, into a shared cache and refreshes the satellite, DOP, quality and connection indicators.
' While a measurement runs, each batch is accumulated per sentence type; stopping evaluates the
' lists against the project limits into P2 and recomputes. The outcome is exposed through the
' public DialogResult field and GPS_Punkt_nach_Schnitt, which builds the result from a copy of P1.
Imports NorbeTia.GNSS
Imports NorbeTia.Tachymeter
Imports NorbeTia.Formeln
Imports NorbeTia.Formeln.Formeln
Imports Renvaren.Controls.DetailView
Imports Berechnung
Imports Globale_Objekte
Public Class ctrlGPS_Bogenschnitt
    ''' <summary>
    ''' grundsätzliche Parameter
    ''' </summary>
    ''' <remarks></remarks>
    Private _GPS_KQ_prüfen_DB As Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert
    ''' <summary>
    ''' Together with the field above, decides whether coordinate quality is judged in 2D or 3D and
    ''' DOP as HDOP or PDOP. Both are read once in the constructor and steer the labels, the status
    ''' display and the arguments passed to Vermerke_Messdaten.
    ''' </summary>
    Private _GPS_DOP_prüfen_DB As Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert
    ''' <summary>
    ''' Limits read from the project parameters in the constructor. All three are compared with the
    ''' measurement maxima when a measurement stops, and the KQ limit also decides the best fix code
    ''' in GPS_Status_anzeigen.
    ''' </summary>
    Private _GPS_KQ_Grenzwert As Double
    Private _GPS_DOP_Grenzwert As Double
    Private _GPS_Epochen_Grenzwert As Double
    ''' <summary>
    ''' When True, GPS_NMEA_Daten_holen replays lines from the reader below instead of polling the
    ''' receiver. It is toggled with F2 and switched off in Schließen_und_Aufräumen.
    ''' </summary>
    Private _Daten_aus_Datei_Testmodus As Boolean
    ''' <summary>
    ''' Open on gps.txt in the program folder while the test mode is on. It is rewound whenever it
    ''' reaches the end, so the recording plays in a loop.
    ''' </summary>
    Private _Daten_aus_Datei_StreamReader As IO.StreamReader

    ''' <summary>
    '''  DialogResults, um aus dieser Klasse zurück zu geben, ob die Werte übernommen (OK) oder abgebrochen (Cancel) werden.
    ''' </summary>
    ''' <remarks></remarks>
    Public DialogResult As DialogResult

    ''' <summary>
    ''' übergeordnetes GPS-Formular (Bildlisten für die Statusanzeige)
    ''' </summary>
    ''' <remarks></remarks>
    Private _GPS_Form As frmGPS_Messung

    ''' <summary>
    ''' erster Messpunkt P1
    ''' </summary>
    ''' <remarks></remarks>
    Private _GPS_Punkt1 As GPS_Punkt

    ''' <summary>
    ''' zweiter Messpunkt P2
    ''' </summary>
    ''' <remarks></remarks>
    Private _GPS_Punkt2 As New GPS_Punkt(0)

    ''' <summary>
    ''' Set when a measurement starts on a receiver that reports Verwendet_Schrägmessung. It is not
    ''' reset when the measurement stops, so GPS_Messdaten_auswerten, which runs afterwards, still
    ''' knows to add P1's antenna height to P2's heights.
    ''' </summary>
    Private _Schrägmessung_durchgeführt As Boolean = False
    Private _Messung_läuft As Boolean = False

    ''' <summary>
    ''' Sentences gathered per type during the current measurement. The GGA count serves as the
    ''' epoch count on the button and for the automatic stop. The lists are cleared when a
    ''' measurement starts, is discarded or is rejected after the limit check.
    ''' </summary>
    Private _Messung_GGQ As New List(Of GNSS_Datensatz)
    Private _Messung_LLQ As New List(Of GNSS_Datensatz)
    Private _Messung_GGA As New List(Of GNSS_Datensatz)
    Private _Messung_GSA As New List(Of GNSS_Datensatz)
    Private _Messung_GST As New List(Of GNSS_Datensatz)
    ''' <summary>
    ''' Last sentence of each type, passed to Vermerke_Messdaten with every batch. Only the GGA one
    ''' is reset to Nothing when a new measurement starts.
    ''' </summary>
    Private _Messung_letzter_GGQ_Satz As GNSS_Datensatz = Nothing
    Private _Messung_letzter_LLQ_Satz As GNSS_Datensatz = Nothing
    Private _Messung_letzter_GGA_Satz As GNSS_Datensatz = Nothing
    Private _Messung_letzter_GSA_Satz As GNSS_Datensatz = Nothing
    Private _Messung_letzter_GST_Satz As GNSS_Datensatz = Nothing
    Private _Messung_letzte_BasisStation As String = ""
    ''' <summary>
    ''' Satellite count passed to Vermerke_Messdaten and later handed as text to
    ''' GPS_Messdaten_zu_Punkteigenschaften. Assigning Nothing to it elsewhere sets it to 0.
    ''' </summary>
    Private _Messung_SV As Integer

    ''' <summary>
    ''' Worst KQ, DOP and epoch-to-epoch deviation seen so far, as passed to Vermerke_Messdaten.
    ''' They are reset to 0 at each start and compared with the limits when the measurement stops.
    ''' </summary>
    Private _Messung_max_KQ As Double
    Private _Messung_max_DOP As Double
    Private _Messung_max_Abweichung_Epochen As Double

    ''' <summary>
    ''' Antennenhöhe [m]
    ''' </summary>
    ''' <remarks></remarks>
    Private _Antennenhöhe As Double

    ''' <summary>
    ''' Starts on the first timer tick. Once 60 000 ms, i.e. one minute, have passed, the tick
    ''' handler resets it, applies the cache helper to _GPS_Daten and calls GC_Release.
    ''' </summary>
    Private _Speicher_aufräumen As New Stopwatch
    Private Const _Speicher_aufräumen_Intervall As Integer = 1000 * 60

    ''' <summary>
    ''' Beide Werte beschreiben, wie aktuell die Übertragung der definierten Sätze ist!
    ''' </summary>
    ''' <remarks></remarks>
    Private _GPS_Daten_Übertragung_aktiv As Boolean = False
    ''' <summary>
    ''' Time of the last batch that held at least one valid sentence. Daten_auswerten marks the
    ''' transmission inactive six seconds after it.
    ''' </summary>
    Private _GPS_Daten_Übertragung_zuletzt As Date

    ''' <summary>
    ''' Liste mit den zuletzt eingelesenen GPS-Daten
    ''' GGQ, LLQ, GGA, GSA, GST
    ''' </summary>
    ''' <remarks></remarks>
    Private _GPS_Daten As New List(Of GNSS_Datensatz)

    ''' <summary>
    ''' Status-Variablen: Werden bei Änderung auf der Oberfläche in der Statusbar angepasst.
    ''' </summary>
    ''' <remarks></remarks>
    Private _letzte_Anzahl_Satelliten_Gesamt As Integer = -1
    ''' <summary>
    ''' -1 never equals a real fix code (0 to 3), so the first status pass sees a change.
    ''' _GPS_Status_Ausgangswerte_angezeigt forces that first drawing as well.
    ''' </summary>
    Private _letzter_Fix_Status As Integer = -1
    Private _letzter_Antennen_Status As Boolean
    Private _letzter_Daten_Status As Boolean
    Private _GPS_Status_Ausgangswerte_angezeigt As Boolean

    ''' <summary>
    ''' Farben für Errorcolour Schnittwinkel DetailView
    ''' </summary>
    ''' <remarks></remarks>
    Private Farbe_Fehler As Color = Color.Pink
    ''' <summary>
    ''' Set on itmSchnittwinkel by Berechnen and at measurement start: pink for a failed
    ''' intersection status, transparent otherwise.
    ''' </summary>
    Private Farbe_OK As Color = Color.Transparent
    ''' <summary>
    ''' Instanz für Formeln
    ''' </summary>
    ''' <remarks></remarks>
    Private _Berechnung As Formeln.KreisBogenschnitt
    ''' <summary>
    ''' Re-entry guard for Berechnen: a call made while a computation is in progress returns at once
    ''' without changing anything.
    ''' </summary>
    Private _Berechnung_Läuft As Boolean = False

    ''' <summary>
    ''' Referenzpunkt für die Referenzrichtung Punkt
    ''' </summary>
    ''' <remarks></remarks>
    Private _Referenzpunkt As Punkt = Nothing
    ''' <summary>
    ''' Filled only by Referenzpunkt_ermitteln, and only together with _Referenzpunkt when both a
    ''' point and its position were found. The second tab needs both.
    ''' </summary>
    Private _Referenzpunkt_Lage As Lage = Nothing

    ''' <summary>
    ''' Order matters here: P1 and the parent form must be stored before GPS_Status_anzeigen,
    ''' because the status pictures are taken from the parent form's image lists.
    ''' </summary>
    Public Sub New(ByVal GPS_Form As frmGPS_Messung, ByVal GPS_Punkt1 As GPS_Punkt)
        MyBase.New()
        InitializeComponent()

        'Alle Controls skalieren: ansonsten sind sie nach einem Designer-Update wieder unskaliert.
        Skalieren(Me, 0.0, 0.0)

        Me._GPS_Punkt1 = GPS_Punkt1
        Me._GPS_Form = GPS_Form

        Call Me.GPS_Status_anzeigen()
        tmr_GPS_Daten.Enabled = True

        'Zeichnung('s) einsetzen
        Me.ItemPic_Skizze.Image = My.Resources.GPS_Bogenschnitt_Skizze_128
        Me.ItemPic_Skizze_Referenzrichtung.Image = My.Resources.Referenzrichtung_Sonne

        'Anzeige leeren
        Call Me.Leeren()

        'GPS Parameter holen:
        _GPS_KQ_prüfen_DB = Globale_Objekte.Parameter.GPS_KQ_prüfen_interpretiert
        _GPS_DOP_prüfen_DB = Globale_Objekte.Parameter.GPS_DOP_prüfen_interpretiert
        ' Converted with CDbl, so the parameters must hold numeric text. They are read once, so
        ' later changes to the project parameters apply only to a new instance of this control.
        _GPS_KQ_Grenzwert = CDbl(Globale_Objekte.Parameter.GPS_KQ_max)
        _GPS_DOP_Grenzwert = CDbl(Globale_Objekte.Parameter.GPS_DOP_max)
        _GPS_Epochen_Grenzwert = CDbl(Globale_Objekte.Parameter.GPS_Abweichung_Epochen_max)

        '2D KQ oder 3D KQ anpassen
        Select Case _GPS_KQ_prüfen_DB
            ' Only these two enum values relabel the field; any other value leaves the designer
            ' text in place.
            Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                txtKQ_2D_3D.Label = "2D KQ:"
            Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                txtKQ_2D_3D.Label = "3D KQ:"
        End Select

        'DOP_Labels anpassen
        Select Case _GPS_DOP_prüfen_DB
            Case Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.HDOP
                txtDOP.Label = "HDOP:"
            Case Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.PDOP
                txtDOP.Label = "PDOP:"
        End Select

        ' zuletzt gewählte Höhenart
        cmbHöhe.SelectedIndex = CInt(Funktionen.RegRead_MIDEVO("GPS_Bogenschnitt", "Höhenart", "0"))

        'Referenzpunkt, falls belegt
        txtReferenzPNR.Text = Globale_Objekte.SQL_Datenbankzugriff.getParameter("GPS_ID_Referenzpunkt", String.Empty)
        ' A reference PNR is stored in the database by cmdOK_Click when the second tab is
        ' confirmed with reference type 1. If one is found, that type (index 1, reference point)
        ' is preselected again.
        If txtReferenzPNR.Text <> String.Empty Then
            ' Referenzpunkt war beim letzten Mal belegt
            cmbReferenz.SelectedIndex = 1
        End If

        ' zuletzt ausgewählte Reiterkarte
        DetailView_MideVo1.CurrentPageIndex = CInt(Funktionen.RegRead_MIDEVO("GPS_Bogenschnitt", "Reiterkarte", "0"))

    End Sub

    ''' <summary>
    ''' Resets the quality texts, both radii to 0 and the angle displays. It ends with
    ''' tmrUhrzeit_Tick, which also writes the clock text and runs Berechnen for the current page.
    ''' </summary>
    Private Sub Leeren()
        'Text Anzeigen rücksetzen
        txtKQ_2D_3D.Text = "-"
        txtDOP.Text = "-"
        'Strecken aufs Default zurücksetzen
        txtStreckeS1.Value = 0
        txtStreckeS2.Value = 0

        'Schnittwinkel resetten
        itmSchnittwinkel.Text = "-"
        itmSchnittwinkel.TextBackColor = Farbe_OK

        'Richtungswinkel
        itmWinkel.Text = "-"

        'Datum/Uhrzeit aktualisieren
        tmrUhrzeit_Tick(Nothing, Nothing)
    End Sub

#Region " MideVo-Standardcode "
    ''' <summary>
    ''' Das besondere Control hat es in sich: 
    ''' 1. Reiter: erstes Control anspringen
    ''' 2. Reiter: letztes Control anspringen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Start()
        ' On the second tab the reference point is looked up before Berechnen, because Berechnen
        ' reads _Referenzpunkt_Lage but does not resolve it itself.
        If DetailView_MideVo1.CurrentPageIndex = 0 Then
            ' erster Reiter
            txtStreckeS1.SetFocus()
        Else
            ' zweiter Reiter
            cmbReferenz.SetFocus()
            ' Referenzpunkt ermitteln
            Call Referenzpunkt_ermitteln()
            ' Berechnen
            Call Berechnen()
        End If
    End Sub

    ''' <summary>
    ''' Public and not wired with Handles, so it acts only on key presses passed in by the caller.
    ''' The argument is ByRef, so the caller sees Handled.
    ''' </summary>
    Public Sub KeyPress(ByVal sender As System.Object, ByRef e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            ' While a measurement runs, Escape stops it through the same handler as the measure
            ' button instead of cancelling the dialog. Otherwise it runs the cancel logic.
            If Me.Messung_läuft Then
                Call Me.cmdMessen_P2_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
            Else
                Call Me.cmdAbbrechen_Click(Nothing, Nothing)
            End If
        End If

        'zwischen allen Textboxen Sprung auf nächstes Eingabefeld, 
        '         Return
        If e.KeyChar = Chr(Keys.Enter) AndAlso Me.DetailView_MideVo1.Focused Then
            ' With a combobox item selected and its list closed, Enter is left unhandled, and the
            ' remaining checks of this method are skipped.
            If Detailview_Combobox_selektiert(Me.DetailView_MideVo1) AndAlso Not DirectCast(Me.DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                Exit Sub
            End If

            e.Handled = True
            ' Enter on the measure button is marked handled but neither completes a PNR nor moves
            ' the focus.
            If Me.DetailView_MideVo1.SelectedItem Is cmdMessen_P2 Then Exit Sub
            If Me.DetailView_MideVo1.SelectedItem Is txtReferenzPNR Then
                ' In the reference-PNR field, Enter runs the completion with automatic jump
                ' instead of plain navigation.
                Call Me.PNR_Vervollständigen(False, False, True, False)
            Else
                Call nächstes_Control()
            End If
        End If

        'wenn Dezimaltrenner "," und Taste "." gedrückt wurde: "." in "," umwandeln!
        If e.KeyChar = "." AndAlso System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
            ' When the culture uses a comma as decimal separator, the typed '.' is suppressed and
            ' a ',' is sent instead, so either key enters a decimal separator.
            e.Handled = True
            Call Funktionen.SendKeys(",")
        End If

        'PNR-Eingabefeld
        If Me.DetailView_MideVo1.SelectedItem Is txtReferenzPNR Then
            ' Every key typed in the reference-PNR field is also passed to the shared PNR key
            ' handler together with e.Handled.
            Call Funktionen.PNR_Eingabefeld_verarbeite_Tastendruck(e.KeyChar, Me.DetailView_MideVo1.SelectedItem, e.Handled, True, False, False, 1)
        End If
    End Sub

    ''' <summary>
    ''' Handles Tab mapping, navigation, F10 and F2. Like KeyPress, it works only on the
    ''' KeyEventArgs passed in by the caller.
    ''' </summary>
    Public Sub KeyDown(ByVal sender As System.Object, ByRef e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode <> Keys.Tab Then
            ' A key that is not Tab but that Bereinige_Keycode maps to the Tab key is swallowed
            ' and replayed as a real Tab, with '+' added for Shift.
            If Not Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_TAB Then
            Else
                e.Handled = True
                Funktionen.SendKeys(If(e.Shift, "+", "") & "{TAB}")
                Exit Sub
            End If
        End If

        'F10 = Speichern/OK
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F10 Then
            ' F10 is marked handled in every case. It confirms only while OK is enabled, and the
            ' Messung_läuft setter disables OK during a measurement.
            e.Handled = True
            If Me.cmdOK.Enabled Then
                Call Me.cmdOK_Click(Me.cmdOK, New System.EventArgs())
                Exit Sub
            End If
            Exit Sub
        End If

        'Down
        If e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Tab AndAlso Not e.Shift Then
            'DOWN
            If Me.DetailView_MideVo1.Focused AndAlso Detailview_Combobox_selektiert(Me.DetailView_MideVo1) AndAlso DirectCast(Me.DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                'DOWN/Liste selektieren
                Exit Sub
            End If

            ' Reached for Down or for Tab without Shift, because AndAlso binds tighter than OrElse
            ' in the condition. With an open combobox list the method leaves first and the key
            ' unhandled.
            Call nächstes_Control()
            e.Handled = True
        End If

        'Up
        If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Tab AndAlso e.Shift Then
            'UP
            If Me.DetailView_MideVo1.Focused AndAlso Detailview_Combobox_selektiert(Me.DetailView_MideVo1) AndAlso DirectCast(Me.DetailView_MideVo1.SelectedItem, ItemCombobox_MideVo).DroppedDown Then
                'Liste selektieren
                Exit Sub
            End If

            ' Mirror of the block above: Up or Shift+Tab move backwards, except inside an open
            ' combobox list.
            Call vorheriges_Control()
            e.Handled = True
        End If

        'F2: Daten aus Datei lesen
        If Tastaturbelegung.Bereinige_Keycode(e.KeyCode) = Tastaturbelegung.Taste_F2 Then
            ' F2 toggles replay from a recorded NMEA file. The choice list returns 0 for
            ' 'einschalten', and any other result switches the mode off. The preselected entry is
            ' always the one that would change the current state.
            Dim _Daten_aus_Datei_Testmodus_Vorzustand As Boolean = _Daten_aus_Datei_Testmodus
            If Funktionen.Messagebox_mit_Auswahlliste_anzeigen("GPS - Daten aus Datei lesen: " & If(_Daten_aus_Datei_Testmodus, "aktiv", "inaktiv"), If(_Daten_aus_Datei_Testmodus, 1, 0), {"einschalten", "ausschalten"}, -1) = 0 Then
                _Daten_aus_Datei_Testmodus = True
                Globale_Objekte.GPS_Daten_werden_aus_Datei_eingelesen = True
            Else
                _Daten_aus_Datei_Testmodus = False
                Globale_Objekte.GPS_Daten_werden_aus_Datei_eingelesen = False
            End If

            ' Antenne neu initialisieren, falls nötig
            If _Daten_aus_Datei_Testmodus_Vorzustand <> _Daten_aus_Datei_Testmodus Then
                ' Only a real change of mode resets anything. The cache is emptied so that
                ' sentences from the previous source do not mix with those of the new one.
                _GPS_Daten.Clear()
                _GPS_Daten.TrimExcess()

                If _Daten_aus_Datei_Testmodus Then
                    ' Datei mit aufgezeichneten NMEA-Sätzen
                    Dim DateiString As String = IO.Path.Combine(Globale_Objekte.ProgrammPfad, "gps.txt")
                    ' The file must lie in the program folder under the name gps.txt.
                    If IO.File.Exists(DateiString) Then
                        _Daten_aus_Datei_StreamReader = New IO.StreamReader(DateiString, System.Text.Encoding.Default, True)

                        ' bisherige Antenne trennen:
                        If Not GPS_Antenne Is Nothing AndAlso GPS_Antenne.Antenne_verbunden Then
                            ' The live receiver is disconnected before the reference is replaced
                            ' by a receiver object that matches the file.
                            GPS_Antenne.Antenne_trennen(False)
                        End If

                        ' Alle NMEA-Sätze auslesen
                        Dim gelesene_NMEA_Sätze As New List(Of String)
                        Dim ganzer_Satz As String
                        Dim gelesener_Typ As String
                        ' This first pass over the whole file only collects the distinct sentence
                        ' types. The replay itself happens later, in GPS_NMEA_Daten_holen.
                        Do Until _Daten_aus_Datei_StreamReader.EndOfStream
                            ganzer_Satz = _Daten_aus_Datei_StreamReader.ReadLine()
                            ' Text in front of a '$' found at position 1 or later is cut off and
                            ' the rest trimmed. A line that starts with '$' is kept unchanged.
                            If ganzer_Satz.IndexOf("$") >= 1 Then ganzer_Satz = ganzer_Satz.Substring(ganzer_Satz.IndexOf("$")).Trim

                            If ganzer_Satz.Length > 6 Then
                                ' For '$GPGGA,...' this takes characters 3 to 5, 'GGA', ignoring
                                ' the two-letter talker ID. The length check keeps Substring
                                ' inside short lines.
                                gelesener_Typ = ganzer_Satz.Substring(3, 3)
                                If Not gelesene_NMEA_Sätze.Contains(gelesener_Typ) Then gelesene_NMEA_Sätze.Add(gelesener_Typ)
                            End If
                        Loop
                        ' Rewinds the file to its start, so the replay begins with the first line.
                        _Daten_aus_Datei_StreamReader.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)

                        ' neue GPS-Antenne setzen & checken, ob alle NMEA-Sätze enthalten sind
                        For Antennenart As Integer = 0 To 2
                            ' Receiver classes are tried in this order, and the first whose KANN_
                            ' flags cover every collected type is kept. Types other than the seven
                            ' checked, such as 'VTG', play no part. If none fits, the loop ends
                            ' with the last class still assigned.
                            Select Case Antennenart
                                Case 0
                                    GPS_Antenne = New NorbeTia.GNSS.GNSS_Stonex_S9
                                Case 1
                                    GPS_Antenne = New NorbeTia.GNSS.GNSS_Altus_APS3_V2
                                Case 2
                                    GPS_Antenne = New NorbeTia.GNSS.GNSS_Stonex_S9_III
                            End Select
                            Dim Auswertbar_ok As Boolean = True
                            For sEachString As Integer = 0 To gelesene_NMEA_Sätze.Count - 1
                                Select Case gelesene_NMEA_Sätze(sEachString)
                                    Case "GSV"
                                        If Not GPS_Antenne.KANN_GSV Then Auswertbar_ok = False : Exit For
                                    Case "GSA"
                                        If Not GPS_Antenne.KANN_GSA Then Auswertbar_ok = False : Exit For
                                    Case "GGA"
                                        If Not GPS_Antenne.KANN_GGA Then Auswertbar_ok = False : Exit For
                                    Case "GGQ"
                                        If Not GPS_Antenne.KANN_GGQ Then Auswertbar_ok = False : Exit For
                                    Case "RMC"
                                        If Not GPS_Antenne.KANN_RMC Then Auswertbar_ok = False : Exit For
                                    Case "LLQ"
                                        If Not GPS_Antenne.KANN_LLQ Then Auswertbar_ok = False : Exit For
                                    Case "GST"
                                        If Not GPS_Antenne.KANN_GST Then Auswertbar_ok = False : Exit For
                                End Select
                            Next
                            If Auswertbar_ok Then Exit For
                        Next
                    Else
                        ' The file is missing. Test mode is switched off again and the configured
                        ' receiver is reactivated. The global flag set above is reset as well.
                        Call Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Datei '" & DateiString & "' ist nicht vorhanden!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                        ' Einlesen von Datei / Einspielen wieder deaktivieren:
                        _Daten_aus_Datei_Testmodus = False
                        Globale_Objekte.GPS_Daten_werden_aus_Datei_eingelesen = False
                        GPS_Antenne = Nothing
                        GPS_Antenne = myfrmParameter.GPS_Antenne_aktivieren(Globale_Objekte.Parameter.GPS_Antennentyp, Globale_Objekte.Parameter.GPS_Schnittstelle)
                    End If
                Else
                    GPS_Antenne = Nothing
                    GPS_Antenne = myfrmParameter.GPS_Antenne_aktivieren(Globale_Objekte.Parameter.GPS_Antennentyp, Globale_Objekte.Parameter.GPS_Schnittstelle)
                    ' Leaving test mode reactivates the configured receiver from the project
                    ' parameters and closes the replay file.
                    If _Daten_aus_Datei_StreamReader Is Nothing = False Then _Daten_aus_Datei_StreamReader.Close()
                    _Daten_aus_Datei_StreamReader = Nothing
                End If
            End If

            ' Focus ends on the measure button whether or not the mode changed.
            Call cmdMessen_P2.SetFocus()
        End If

    End Sub

    ''' <summary>
    ''' Fixed focus chain. First tab: S1, measure P2, S2, height mode, OK, Cancel, then back to S1.
    ''' Second tab: reference type, PNR button (only while visible), PNR field, distance, OK. OK and
    ''' Cancel are focused with Focus, the DetailView items with SetFocus.
    ''' </summary>
    Private Sub nächstes_Control()
        If cmdOK.Focused = True Then
            cmdAbbrechen.Focus()
        ElseIf cmdAbbrechen.Focused Then
            DetailView_MideVo1.Focus()
            txtStreckeS1.SetFocus()

        ElseIf DetailView_MideVo1.SelectedItem Is txtStreckeS1 Then
            DetailView_MideVo1.Focus()
            cmdMessen_P2.SetFocus()

        ElseIf DetailView_MideVo1.SelectedItem Is cmdMessen_P2 Then
            txtStreckeS2.SetFocus()

        ElseIf DetailView_MideVo1.SelectedItem Is txtStreckeS2 Then
            cmbHöhe.SetFocus()

        ElseIf DetailView_MideVo1.SelectedItem Is cmbHöhe Then
            Me.cmdOK.Focus()

            ' 2. Reiter
        ElseIf DetailView_MideVo1.SelectedItem Is cmbReferenz Then
            ' The PNR button is visible only for reference type 1; see cmbReferenz_Changed.
            If cmdReferenzPNR.Visible Then
                cmdReferenzPNR.SetFocus()
            Else
                txtStrecke.SetFocus()
            End If

        ElseIf DetailView_MideVo1.SelectedItem Is cmdReferenzPNR Then
            txtReferenzPNR.SetFocus()

        ElseIf DetailView_MideVo1.SelectedItem Is txtReferenzPNR Then
            txtStrecke.SetFocus()

        ElseIf DetailView_MideVo1.SelectedItem Is txtStrecke Then
            Me.cmdOK.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reverse of nächstes_Control. From OK it goes back to the height combobox and from Cancel to
    ''' OK, on either tab.
    ''' </summary>
    Private Sub vorheriges_Control()
        If cmdOK.Focused = True Then
            cmbHöhe.SetFocus()

        ElseIf cmdAbbrechen.Focused Then
            Me.cmdOK.Focus()


        ElseIf DetailView_MideVo1.SelectedItem Is txtStreckeS1 Then
            cmdAbbrechen.Focus()

        ElseIf DetailView_MideVo1.SelectedItem Is cmdMessen_P2 Then
            txtStreckeS1.SetFocus()

        ElseIf DetailView_MideVo1.SelectedItem Is txtStreckeS2 Then
            cmdMessen_P2.SetFocus()

        ElseIf DetailView_MideVo1.SelectedItem Is cmbHöhe Then
            Me.txtStreckeS2.SetFocus()

            ' 2. Reiter
        ElseIf DetailView_MideVo1.SelectedItem Is cmbReferenz Then
            cmdAbbrechen.Focus()

        ElseIf DetailView_MideVo1.SelectedItem Is cmdReferenzPNR Then
            cmbReferenz.SetFocus()

        ElseIf DetailView_MideVo1.SelectedItem Is txtReferenzPNR Then
            cmdReferenzPNR.SetFocus()

        ElseIf DetailView_MideVo1.SelectedItem Is txtStrecke Then
            ' Mirrors the forward chain, which skips the PNR field and its button while reference
            ' type 0 hides them.
            If txtReferenzPNR.Visible Then
                txtReferenzPNR.SetFocus()
            Else
                cmbReferenz.SetFocus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the visible tab before signalling OK. Tab 1 needs a measured P2 and a _Berechnung
    ''' with results, and stores the height mode. Tab 2 needs a resolved reference point when that
    ''' type is chosen and a non-zero distance, and stores or clears the reference PNR. Both store
    ''' the tab for the next start. Nothing is closed here; only DialogResult is written.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        'Prüfen ob gültig, um Fehler in der DB oder sonstwo zu verhindern.
        If Me.DetailView_MideVo1.CurrentPageIndex = 0 Then
            'Prüfung der 1. Seite
            If Not _GPS_Punkt2 Is Nothing AndAlso _GPS_Punkt2.Anzahl_der_Epochen > 0 Then
                ' A missing _Berechnung or Werte counts as a failed intersection. Status supplies
                ' a reason where it matches one of the four cases; otherwise only 'Berechnung
                ' nicht möglich!' is shown.
                If _Berechnung Is Nothing OrElse _Berechnung.Werte Is Nothing Then
                    Dim Fehlertext As String = ""
                    If Not _Berechnung Is Nothing Then
                        Select Case _Berechnung.Status
                            Case Formeln.KreisBogenschnitt.InitCodes.Bogenpunkte_Identisch
                                Fehlertext = "Bogenpunkte sind identisch!"
                            Case Formeln.KreisBogenschnitt.InitCodes.Kein_Schnittpunkt
                                Fehlertext = "Kein Schnittpunkt!"
                            Case Formeln.KreisBogenschnitt.InitCodes.Nur_ein_Schnittpunkt
                                Fehlertext = "Es ergibt sich nur ein Schnittpunkt!"
                            Case Formeln.KreisBogenschnitt.InitCodes.Schleifend
                                Fehlertext = "Schleifender Schnitt!"
                        End Select
                    End If
                    Call Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Berechnung nicht möglich" & If(Fehlertext = "", "!", ":") & Environment.NewLine & Environment.NewLine & Fehlertext, MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    Exit Sub
                End If
            Else
                Call Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte P2 messen!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                Exit Sub
            End If
            'Registry schreiben
            Call Funktionen.RegWrite_MIDEVO("GPS_Bogenschnitt", "Höhenart", cmbHöhe.SelectedIndex)
        Else
            ' zweiter Reiter
            Call Aktualisiere_Detailview_Werte(True)

            ' Reference type 1 requires that Referenzpunkt_ermitteln found both the point and its
            ' position, for example when the PNR field lost focus.
            If cmbReferenz.SelectedIndex = 1 Then
                ' Richtungswinkel zu Referenzpunkt
                If _Referenzpunkt Is Nothing OrElse _Referenzpunkt_Lage Is Nothing Then
                    Call Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte einen gültigen Referenzpunkt angeben!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                    txtReferenzPNR.SetFocus()
                    Exit Sub
                End If
            End If

            ' With a distance of 0, the sun branch of GPS_Punkt_nach_Schnitt would leave P1's
            ' coordinates unchanged.
            If txtStrecke.Value = 0 Then
                Call Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bitte die Strecke zum Zentrum angeben!", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
                txtStrecke.SetFocus()
                Exit Sub
            End If

            ' ID des Referenzpunktes in den SQLite-Datenbankzugriff schreiben
            If cmbReferenz.SelectedIndex = 1 Then
                ' The reference PNR goes to the database, not the registry. The constructor reads
                ' it back and preselects reference type 1.
                Globale_Objekte.SQL_Datenbankzugriff.setParameter("GPS_ID_Referenzpunkt", txtReferenzPNR.Text)
            Else
                Globale_Objekte.SQL_Datenbankzugriff.setParameter("GPS_ID_Referenzpunkt", String.Empty)
            End If
        End If

        ' zuletzt ausgewählte Reiterkarte eintragen
        Funktionen.RegWrite_MIDEVO("GPS_Bogenschnitt", "Reiterkarte", DetailView_MideVo1.CurrentPageIndex)

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Cancel asks for confirmation only on the first tab and only when P2 already has epochs.
    ''' Declining leaves DialogResult untouched.
    ''' </summary>
    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        If Me.DetailView_MideVo1.CurrentPageIndex = 0 Then
            'Falls bereits gemessen wurde, also nachfragen ob rückgängig machen.
            If Not Me._GPS_Punkt2 Is Nothing AndAlso Me._GPS_Punkt2.Anzahl_der_Epochen > 0 Then
                If Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Bogenschnitt abbrechen und Messung von P2 verwerfen?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Microsoft.VisualBasic.MsgBoxResult.Ok Then
                Else
                    Exit Sub
                End If
            End If
        End If

        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
#End Region

    ''' <summary>
    ''' The setter runs its side effects on every assignment, including assignments that do not
    ''' change the value. It locks S1, S2, OK, Cancel and the second tab's paging item while
    ''' measuring, and repaints with DoEvents. On a receiver with tilt support, it turns static mode
    ''' on with P1's antenna height at start and off at stop.
    ''' </summary>
    Private Property Messung_läuft() As Boolean
        Get
            Return _Messung_läuft
        End Get
        Set(value As Boolean)
            _Messung_läuft = value
            txtStreckeS1.Enabled = Not value
            txtStreckeS2.Enabled = Not value
            cmdOK.Enabled = Not value
            cmdAbbrechen.Enabled = Not value
            Me.DetailView_MideVo1.Pages(1).PagingItem.Enabled = Not value
            Me.DetailView_MideVo1.Refresh()
            Application.DoEvents()

            If Not GPS_Antenne Is Nothing AndAlso GPS_Antenne.Verwendet_Schrägmessung Then
                ' Antenne unterstützt Schrägmessung
                If _Messung_läuft Then
                    ' Messung starten: statischen Modus mit Antennenhöhe einschalten
                    _Schrägmessung_durchgeführt = True
                    GPS_Antenne.StatischerModus(True, Me._GPS_Punkt1.Antennenhöhe)
                Else
                    ' Messung beendet: statischen Modus wieder ausschalten
                    GPS_Antenne.StatischerModus(False, Double.MinValue)
                End If
            Else
                ' keine Schrägmessung unterstützt
                _Schrägmessung_durchgeführt = False
            End If
        End Set
    End Property

#Region " Messung Start/Stop "
    ''' <summary>
    ''' Toggles the measurement and is also called by Escape, Messung_Verwerfen and the automatic
    ''' stop. A start clears the lists, maxima and P2's data. A stop clears the flag first, so
    ''' Daten_auswerten adds no more epochs, then evaluates the data into P2 and runs Berechnen. The
    ''' flag becomes True only at the very end, after Messungsverzögerung, so sentences arriving
    ''' during that delay are not recorded.
    ''' </summary>
    Private Sub cmdMessen_P2_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdMessen_P2.Clicked
        ' Start / Ende der Messung

        Dim GPS_Messung_Start As Boolean = Not Me.Messung_läuft
        If GPS_Messung_Start Then
            ' Punkt initialisieren
            Me._Messung_letzter_GGA_Satz = Nothing
            Me._Messung_GGA.Clear()
            Me._Messung_LLQ.Clear()
            Me._Messung_GGQ.Clear()
            Me._Messung_GSA.Clear()
            Me._Messung_GST.Clear()
            ' Assigning Nothing to an Integer sets it to 0.
            Me._Messung_SV = Nothing
            Me._GPS_Punkt2.Messdaten.Clear()

            Me._Messung_max_KQ = 0
            Me._Messung_max_DOP = 0
            Me._Messung_max_Abweichung_Epochen = 0
            Me._Messung_letzte_BasisStation = ""

        Else
            ' Messung stoppen
            Me.Messung_läuft = False
        End If
        ' GPS-Messung gestartet und Verbindung zu GPS-Hardware vorhanden?
        If GPS_Messung_Start AndAlso Not _GPS_Daten_Übertragung_aktiv Then
            ' Without a recent valid batch (see Daten_auswerten), the start is refused before the
            ' flag is ever set to True.
            Me.Messung_läuft = False
            Call Funktionen.Messagebox_mit_Standardbuttons_anzeigen("Keine aktuellen GPS-Daten vorhanden!" & System.Environment.NewLine & System.Environment.NewLine & "Bitte prüfen Sie, ob eine Verbindung zum Empfänger besteht.", MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, MessageBoxIcon.None, CType(-1, MessageBoxDefaultButton))
            Exit Sub
        End If

        ' The same cache helper that the timer uses for its one-minute cleanup is applied at every
        ' start and stop.
        NorbeTia.GNSS.Funktionen.Hole_letzte_GNSS_Daten_aus_Cache(Me._GPS_Daten, 3, True)

        If GPS_Messung_Start Then
            ' Messung starten
            Call Funktionen.GPS.Messungsverzögerung(Me.cmdMessen_P2)

            ' Variablen setzen, um die Messergebnisse als zusammengefasste Messung zu erzeugen
            Call Funktionen.Sound_abspielen(Funktionen.Midevo_Sound.Messung_läuft)

            ' The number in brackets is the GGA epoch count, which Daten_auswerten updates with
            ' each batch.
            Me.cmdMessen_P2.Text = "Stop (0)"
            Me.picMessungOK.Visible = False
            Me.itmSchnittwinkel.Text = "-"
            itmSchnittwinkel.TextBackColor = Farbe_OK

            ' Fokussieren für evtl. Abbruch
            DetailView_MideVo1.SelectedItem = cmdMessen_P2
            DetailView_MideVo1.Focus()
            cmdMessen_P2.SetFocus()

        Else
            ' Messung beenden
            Call Funktionen.Sound_abspielen(Funktionen.Midevo_Sound.Messung_beendet)
            Me.cmdMessen_P2.Text = "P2 messen"
            ' The class-level lists themselves are passed, so anything GPS_Messdaten_auswerten
            ' clears is cleared in both places.
            Call Me.GPS_Messdaten_auswerten(Me._Messung_GGQ, Me._Messung_GGA, Me._Messung_GSA, Me._Messung_LLQ, Me._Messung_GST)

            ' The check mark shows only when P2 ended up with epochs. A discarded or empty
            ' measurement leaves it hidden and puts the focus back on the button.
            Me.picMessungOK.Visible = Not _GPS_Punkt2 Is Nothing AndAlso _GPS_Punkt2.Anzahl_der_Epochen > 0
            Call Me.Berechnen()

            ' Fokussieren
            If Me.picMessungOK.Visible Then
                ' erfolgreich
                ' Fokus auf Strecke S2
                DetailView_MideVo1.SelectedItem = txtStreckeS2
                DetailView_MideVo1.Focus()
                txtStreckeS2.SetFocus()
            Else
                ' Fokus wieder auf Button
                DetailView_MideVo1.SelectedItem = cmdMessen_P2
                DetailView_MideVo1.Focus()
                cmdMessen_P2.SetFocus()
            End If
        End If
        Me.DetailView_MideVo1.Update()
        Me.DetailView_MideVo1.Refresh()
        Me.DetailView_MideVo1.Invalidate()
        Application.DoEvents()

        ' True after a start, False again after a stop; see the property for the side effects of
        ' each assignment.
        Me.Messung_läuft = GPS_Messung_Start
    End Sub

    ''' <summary>
    ''' Called when Vermerke_Messdaten rejects a batch, so it must run only during a measurement;
    ''' otherwise the call below would start one. The lists are emptied first, so the stop path
    ''' skips the limit check and rebuilds P2 from empty lists.
    ''' </summary>
    Private Sub Messung_Verwerfen()
        'Daten löschen
        _Messung_GGQ.Clear()
        _Messung_LLQ.Clear()
        _Messung_GGA.Clear()
        _Messung_GSA.Clear()
        _Messung_GST.Clear()
        _Messung_SV = Nothing

        'Messung nicht zulässig:
        '-> Daten gelöscht! Messung über die Routine beenden
        Call cmdMessen_P2_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs())
        Me.cmdMessen_P2.SetFocus()
    End Sub
    ''' <summary>
    ''' The instance is created with the field and never replaced in this class, so it is never
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property GPS_Punkt2() As GPS_Punkt
        Get
            Return _GPS_Punkt2
        End Get
    End Property
    ''' <summary>
    ''' Antenna height handed to GPS_Messdaten_zu_Punkteigenschaften for P2. It is not assigned
    ''' anywhere inside this class.
    ''' </summary>
    Public Property Antennenhöhe() As Double
        Get
            Return _Antennenhöhe
        End Get
        Set(Value As Double)
            _Antennenhöhe = Value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds P2 from the collected sentences. When there are GGA epochs and any maximum exceeds
    ''' its limit, all violations are listed in one question. 'Yes' empties the lists and zeroes
    ''' P2's coordinates; 'No' keeps the data and zeroes the maxima. In both cases the point
    ''' properties are then derived from whatever the lists still hold.
    ''' </summary>
    Private Sub GPS_Messdaten_auswerten(ByVal Messdaten_GGQ As List(Of GNSS_Datensatz), ByVal Messdaten_GGA As List(Of GNSS_Datensatz), ByVal Messdaten_GSA As List(Of GNSS_Datensatz), ByVal Messdaten_LLQ As List(Of GNSS_Datensatz), ByVal Messdaten_GST As List(Of GNSS_Datensatz))
        Me._GPS_Punkt2.Messdaten.Clear()

        'Prüfen der Epochenanzahl
        If Messdaten_GGA.Count > 0 Then
            'MessageBox zur Verwerfung der bisherigen Messungen
            Dim Fehlermeldung_lang As String = ""

            'Grenzwerte prüfen
            If _Messung_max_KQ > _GPS_KQ_Grenzwert Then _
                            Fehlermeldung_lang = "Grenzwert für KQ wurde überschritten (KQ: " & _Messung_max_KQ.ToString("0.000") & " m > Grenzwert: " & _GPS_KQ_Grenzwert.ToString("0.000") & " m)!"
            ' For example, a DOP maximum of 3.2 against a limit of 2.5 adds its paragraph,
            ' separated from the others by a blank line. A value exactly equal to its limit
            ' passes.
            If _Messung_max_DOP > _GPS_DOP_Grenzwert Then
                If Fehlermeldung_lang <> "" Then Fehlermeldung_lang = Fehlermeldung_lang & System.Environment.NewLine & System.Environment.NewLine
                Fehlermeldung_lang = Fehlermeldung_lang & "Grenzwert für DOP wurde überschritten (DOP: " & _Messung_max_DOP.ToString("0.0") & " > Grenzwert: " & _GPS_DOP_Grenzwert.ToString("0.0") & ")!"
            End If
            If _Messung_max_Abweichung_Epochen > _GPS_Epochen_Grenzwert Then
                If Fehlermeldung_lang <> "" Then Fehlermeldung_lang = Fehlermeldung_lang & System.Environment.NewLine & System.Environment.NewLine
                Fehlermeldung_lang = Fehlermeldung_lang & "Grenzwert für die max. Abweichung zwischen den Epochen wurde überschritten (" & _Messung_max_Abweichung_Epochen.ToString("0.000") & " m > Grenzwert: " & _GPS_Epochen_Grenzwert.ToString("0.000") & " m)!"
            End If

            If Fehlermeldung_lang <> "" Then
                Fehlermeldung_lang = Fehlermeldung_lang & System.Environment.NewLine & System.Environment.NewLine & "Messung verwerfen?"
                If Funktionen.Messagebox_mit_Standardbuttons_anzeigen(Fehlermeldung_lang, MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Microsoft.VisualBasic.MsgBoxResult.Yes Then
                    ' These are the same list objects as the parameters, so the conversion call
                    ' below sees empty lists.
                    _Messung_GGQ.Clear()
                    _Messung_LLQ.Clear()
                    _Messung_GGA.Clear()
                    _Messung_GSA.Clear()
                    _Messung_GST.Clear()
                    _Messung_SV = Nothing

                    _GPS_Punkt2.Y_Koordinate = 0.0
                    _GPS_Punkt2.X_Koordinate = 0.0
                    _GPS_Punkt2.Z_Koordinate = 0.0
                    cmdMessen_P2.SetFocus()
                Else
                    _Messung_max_KQ = 0
                    _Messung_max_DOP = 0
                    _Messung_max_Abweichung_Epochen = 0
                End If
            End If
        End If

        ' The satellite count is passed as text ('0' after a discard), together with this
        ' control's Antennenhöhe; the last argument is fixed at 0.0.
        Funktionen.GPS.GPS_Messdaten_zu_Punkteigenschaften(Me._GPS_Punkt2, Messdaten_GGQ, Messdaten_GGA, Messdaten_GSA, Messdaten_LLQ, Messdaten_GST, CStr(Me._Messung_SV), Me.Antennenhöhe, 0.0)

        'Schrägmessung durchgeführt: Höhen addieren
        If Me._Schrägmessung_durchgeführt Then
            ' With tilt measurement the receiver was set up with P1's antenna height (see
            ' Messung_läuft), so that height is added to both Z values of P2.
            Me._GPS_Punkt2.Z_Koordinate += _GPS_Punkt1.Antennenhöhe
            Me._GPS_Punkt2.Z_Koordinate_GPS += _GPS_Punkt1.Antennenhöhe
        End If
    End Sub

#End Region

    Private Sub tmr_GPS_Daten_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_GPS_Daten.Tick
        ' The timer stays off for the whole tick, so a slow read, or a message box raised by an
        ' automatic stop further down, cannot start another tick on top of this one. It is
        ' switched on again at the end.
        Me.tmr_GPS_Daten.Enabled = False

        ' GPS-Daten einlesen und Status aktualisieren;
        ' in regelmäßigen Abständen den Speicher aufräumen
        If Not Me._Speicher_aufräumen.IsRunning Then
            Me._Speicher_aufräumen.Start()
        End If
        ' Reset also stops the stopwatch, so the next tick starts it again from 0. This gives one
        ' cleanup per minute of ticking.
        If Me._Speicher_aufräumen.ElapsedMilliseconds >= _Speicher_aufräumen_Intervall Then
            Me._Speicher_aufräumen.Reset()
            NorbeTia.GNSS.Funktionen.Hole_letzte_GNSS_Daten_aus_Cache(_GPS_Daten, 3, True)
            Call Funktionen.GC_Release(50, 50)
        End If

        Call Me.GPS_NMEA_Daten_holen()

        Me.tmr_GPS_Daten.Enabled = True
    End Sub

    ''' <summary>
    ''' Fetches the next batch of sentences and refreshes the status in either mode. Any exception
    ''' from reading, parsing or drawing is caught and dropped here, so the tick handler still
    ''' re-enables the timer.
    ''' </summary>
    Private Sub GPS_NMEA_Daten_holen()
        Try
            If Me._Daten_aus_Datei_Testmodus Then
                If _Daten_aus_Datei_StreamReader Is Nothing = False Then
                    ' At the end of the file the replay starts over, so the recording repeats for
                    ' as long as test mode stays on.
                    If _Daten_aus_Datei_StreamReader.EndOfStream Then
                        ' Anfang
                        _Daten_aus_Datei_StreamReader.BaseStream.Seek(0, System.IO.SeekOrigin.Begin)
                    End If

                    ' alle Sätze einlesen:
                    Dim Sätze_aus_Datei As New List(Of String)
                    ' At most eight lines are replayed per tick. Near the end of the file fewer
                    ' are read, and the rest follows after the rewind on the next tick.
                    For iCount As Integer = 1 To 8
                        If Not _Daten_aus_Datei_StreamReader.EndOfStream Then
                            Sätze_aus_Datei.Add(_Daten_aus_Datei_StreamReader.ReadLine)
                        End If
                    Next
                    For iCount As Integer = 0 To Sätze_aus_Datei.Count - 1
                        ' The same cut as in the F2 scan: text in front of a '$' is dropped.
                        If Sätze_aus_Datei(iCount).IndexOf("$") >= 1 Then Sätze_aus_Datei(iCount) = Sätze_aus_Datei(iCount).Substring(Sätze_aus_Datei(iCount).IndexOf("$")).Trim()
                    Next

                    Me.Daten_auswerten(Sätze_aus_Datei)
                End If

                Me.GPS_Status_anzeigen()
            Else

                ' In live mode, the receiver's Hole_NMEA_Daten supplies the batch. With no
                ' receiver object, only the status is refreshed.
                Dim hole_Daten As List(Of String)
                If Not GPS_Antenne Is Nothing Then
                    hole_Daten = GPS_Antenne.Hole_NMEA_Daten()
                    Me.Daten_auswerten(hole_Daten)
                End If
                Me.GPS_Status_anzeigen()
            End If


        Catch ex As Exception

        End Try
    End Sub

#Region " Auswertung der Daten "
    ''' <summary>
    ''' Parses a batch into the shared cache, updates the transmission state and, while measuring,
    ''' feeds the cache to Vermerke_Messdaten. The list passed in is emptied at the end, so the
    ''' caller's list object is left empty.
    ''' </summary>
    Private Sub Daten_auswerten(ByVal Datensätze As List(Of String))
        Dim Daten_neu_vorhanden As Boolean
        For iCount As Integer = 0 To Datensätze.Count - 1
            ' Blank lines are skipped. Sentences that GNSS_Datensatz does not accept are dropped
            ' without notice and do not count as new data.
            If Datensätze(iCount).Trim() = "" = False Then
                Dim NMEA_Satz As New GNSS_Datensatz(Datensätze(iCount), True)
                If NMEA_Satz.Datensatz_ok Then
                    'Satz erfolgreich geladen
                    Daten_neu_vorhanden = True
                    _GPS_Daten.Add(NMEA_Satz)
                End If
            End If
        Next
        Datensätze.Clear()
        Datensätze.TrimExcess()

        ' Timeout below, for example: last data at t. At t+5 s DateDiff gives -1 and the state
        ' stays active; from t+6 s it gives 0 or more and the state turns inactive. Before any
        ' data arrives, the stored time is Date's default, so the test is met at once.
        If Daten_neu_vorhanden Then
            'Daten empfangen: Zeit merken, um den Daten-Status entsprechend anzuzeigen
            Me._GPS_Daten_Übertragung_zuletzt = Now
            Me._GPS_Daten_Übertragung_aktiv = True
        ElseIf DateDiff(DateInterval.Second, Me._GPS_Daten_Übertragung_zuletzt.AddSeconds(6), Now) >= 0 Then
            'keine Daten:
            'zu langer Zeitraum seit letztem Empfang. Status setzen
            Me._GPS_Daten_Übertragung_aktiv = False
        End If

        ' Epochs are gathered only in ticks that brought new valid sentences. An empty tick leaves
        ' the running measurement untouched.
        If Me.Messung_läuft Then
            'Daten/Mittelwerte bilden, nur, falls innerhalb des Messzeitraums empfangen
            If Daten_neu_vorhanden Then
                'Messdaten mitteln bzw. auffüllen
                If Not Funktionen.GPS.Vermerke_Messdaten(_GPS_Daten, _Messung_GGQ, _Messung_LLQ, _Messung_GGA, _Messung_GSA, _Messung_GST, _Messung_letzter_GGQ_Satz, _Messung_letzter_LLQ_Satz, _Messung_letzter_GGA_Satz, _Messung_letzter_GSA_Satz, _Messung_letzter_GST_Satz, _Messung_letzte_BasisStation, _Messung_SV, _GPS_KQ_prüfen_DB, _GPS_DOP_prüfen_DB, _Messung_max_KQ, _Messung_max_DOP, Not Me._Daten_aus_Datei_Testmodus, _Messung_max_Abweichung_Epochen, Double.MinValue) Then
                    'Abbruch
                    Me.Messung_Verwerfen()
                    ' The measurement has just been stopped and discarded, so the epoch count and
                    ' the automatic stop are skipped.
                    Exit Sub
                End If

                'akt. Epochen rückschreiben
                Dim akt_Epochen As Integer = _Messung_GGA.Count
                ' The GGA count is the epoch count, shown as 'Stop (n)' on the button.
                Me.cmdMessen_P2.Text = "Stop (" & akt_Epochen & ")"

                ' Automatic stop: with GPS_Messung_beenden on and, say, 10 as the epoch parameter,
                ' the tenth GGA epoch stops the measurement from inside this data handler. That
                ' stop then evaluates P2 and may show a message box.
                If Globale_Objekte.Parameter.GPS_Messung_beenden AndAlso akt_Epochen >= CDbl(Globale_Objekte.Parameter.GPS_Messung_beenden_Epochen) Then
                    Me.cmdMessen_P2_Clicked(Nothing, New Renvaren.Controls.DetailView.ItemEventArgs)
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds the status from the newest cached epoch: distinct satellites, worst DOP, coordinate
    ''' quality mapped to a fix code, and the antenna and correction-data state. Images and repaints
    ''' change only on the first call or when a value differs from the last call; the DOP and KQ
    ''' texts are written on every call.
    ''' </summary>
    Private Sub GPS_Status_anzeigen()
        Dim akt_Anzahl_Satelliten_Gesamt As Integer
        Dim akt_Anzahl_Satelliten As Integer
        Dim akt_PDOP As Double
        Dim akt_Fix As Integer

        'Daten zum aktuellen Zeitpunkt holen
        Dim akt_Daten As GNSS_Epoche = Nothing
        ' Without an active transmission no epoch is taken, which leads to 0 satellites, fix code
        ' 3 and '-' for DOP and KQ.
        If Me._GPS_Daten_Übertragung_aktiv Then
            akt_Daten = NorbeTia.GNSS.Funktionen.Hole_aktuellste_Epoche_aus_Cache(_GPS_Daten)
        End If

        'Prüfen ob die Daten noch aktuell sind
        If Not akt_Daten Is Nothing AndAlso akt_Daten.GSA.Count > 0 AndAlso DateDiff(DateInterval.Second, akt_Daten.GSA(0).Datum_und_Uhrzeit.AddSeconds(15), Now) > 0 Then
            ' An epoch whose first GSA sentence is more than 15 s old is ignored as if there were
            ' no data. At 16 s DateDiff is positive; at exactly 15 s it is 0 and the epoch is
            ' kept.
            akt_Daten = Nothing
        End If

        'Punkte/Daten holen bzw. Daten ermitteln
        If Not akt_Daten Is Nothing Then
            'noch verfügbare Daten
            If akt_Daten.GSA.Count > 0 Then
                '/////////////////////////////////////////////////////
                'Anzahl der Satelliten
                Dim Satelliten As New List(Of Integer)
                ' Each satellite number counts once across all GSA sentences of the epoch. Type
                ' Nicht_definiert counts toward both totals, GLONASS only toward the overall
                ' total, and other types toward neither, though their numbers are still recorded
                ' as seen.
                For iCount_GSA As Integer = 0 To akt_Daten.GSA.Count - 1
                    For iCount_Satellit As Integer = 0 To akt_Daten.GSA(iCount_GSA).Daten_GSA.verwendete_Satelliten.Count - 1
                        Dim akt_Satellit = akt_Daten.GSA(iCount_GSA).Daten_GSA.verwendete_Satelliten(iCount_Satellit)
                        If Not Satelliten.Contains(akt_Satellit.Satelliten_Nummer) Then
                            Select Case akt_Daten.GSA(iCount_GSA).Daten_GSA.verwendete_Satelliten(iCount_Satellit).Satelliten_Art
                                Case GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.Nicht_definiert
                                    akt_Anzahl_Satelliten += 1
                                    akt_Anzahl_Satelliten_Gesamt += 1
                                Case GNSS_Datensatz.GSA.verwendeter_Satellit.mögliche_Satelliten_Arten.GLONASS
                                    akt_Anzahl_Satelliten_Gesamt += 1
                            End Select
                            Satelliten.Add(akt_Satellit.Satelliten_Nummer)
                        End If
                        akt_Satellit = Nothing
                    Next
                Next

            Else
                ' An epoch without GSA sentences keeps the total from the previous call, which is
                ' -1 before the first call.
                akt_Anzahl_Satelliten_Gesamt = Me._letzte_Anzahl_Satelliten_Gesamt
            End If
        Else
            akt_Anzahl_Satelliten_Gesamt = 0
            akt_Anzahl_Satelliten = 0
        End If

        ' The satellite picture is redrawn only on a change or on the first call.
        If Me._letzte_Anzahl_Satelliten_Gesamt <> akt_Anzahl_Satelliten_Gesamt OrElse Not Me._GPS_Status_Ausgangswerte_angezeigt Then
            'Ausgabe Satelliten
            Call Me.Zeige_Satelliten_Summe(akt_Anzahl_Satelliten_Gesamt)
        End If


        'DOP
        akt_PDOP = -1
        ' Shows the largest HDOP or PDOP over the epoch's GSA sentences, matching the configured
        ' DOP type. With another type or no GSA, the start value -1 remains and '-' is shown.
        If Not akt_Daten Is Nothing AndAlso akt_Daten.GSA.Count > 0 Then
            For iCount_GSA As Integer = 0 To akt_Daten.GSA.Count - 1
                Select Case _GPS_DOP_prüfen_DB
                    Case Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.HDOP
                        Dim akt_HDOP As Double = akt_Daten.GSA(iCount_GSA).Daten_GSA.HDOP
                        If akt_PDOP < akt_HDOP Then akt_PDOP = akt_HDOP
                    Case Projekt_Parameter.enum_GPS_DOP_prüfen_interpretiert.PDOP
                        Dim akt_DOP As Double = akt_Daten.GSA(iCount_GSA).Daten_GSA.PDOP
                        If akt_PDOP < akt_DOP Then akt_PDOP = akt_DOP
                End Select
            Next
        End If
        If akt_PDOP <= 0 Then
            txtDOP.Value = "-"
        Else
            txtDOP.Value = akt_PDOP.ToString("0.0")
        End If

        'KQ
        If Not akt_Daten Is Nothing AndAlso akt_Anzahl_Satelliten_Gesamt > 0 Then
            ' KQ is taken from GST first, then GGQ, then LLQ; LLQ gives the same field for 2D and
            ' 3D. If none is present, KQ stays Double.MaxValue, which maps to fix code 0 and the
            ' text '-'.
            Dim KQ As Double = Double.MaxValue
            If Not akt_Daten.GST Is Nothing Then
                Select Case _GPS_KQ_prüfen_DB
                    Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                        KQ = akt_Daten.GST.Daten_GST.zweiDimensionaleGenauigkeit
                    Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                        KQ = akt_Daten.GST.Daten_GST.dreiDimensionaleGenauigkeit
                End Select
            ElseIf Not akt_Daten.GGQ Is Nothing Then
                Select Case _GPS_KQ_prüfen_DB
                    Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                        KQ = akt_Daten.GGQ.Daten_GGQ.Koordinatenqualität_in_Meter_2D
                    Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                        KQ = akt_Daten.GGQ.Daten_GGQ.Koordinatenqualität_in_Meter
                End Select
            ElseIf Not akt_Daten.LLQ Is Nothing Then
                Select Case _GPS_KQ_prüfen_DB
                    Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.nur_Pos
                        KQ = akt_Daten.LLQ.Daten_LLQ.Koordinatenqualität_in_Meter
                    Case Projekt_Parameter.enum_GPS_KQ_prüfen_interpretiert.Pos_und_Höhe
                        KQ = akt_Daten.LLQ.Daten_LLQ.Koordinatenqualität_in_Meter
                End Select
            End If
            ' Fix codes: 2 when KQ is within the limit, 1 when it is below 5, otherwise 0. Code 3,
            ' in the else branch, covers a missing epoch or 0 satellites. With a limit of 0.05,
            ' for example, KQ 0.03 gives 2, 0.8 gives 1 and 7 gives 0.
            If KQ <= _GPS_KQ_Grenzwert Then
                akt_Fix = 2
            ElseIf KQ < 5 Then
                akt_Fix = 1
            Else
                akt_Fix = 0
            End If
            If KQ = Double.MaxValue Then
                txtKQ_2D_3D.Value = "-"
            Else
                txtKQ_2D_3D.Value = KQ.ToString("0.000")
            End If
        Else
            akt_Fix = 3
            txtKQ_2D_3D.Value = "-"
        End If
        If Me._letzter_Fix_Status <> akt_Fix OrElse Not Me._GPS_Status_Ausgangswerte_angezeigt Then
            'Ausgabe Status Fix
            Call Me.Zeige_Fix_Status(akt_Fix)
        End If

        '--- Ist die Antenne verbunden?
        '--- Werden Korrekturdaten übertragen?
        If Not GPS_Antenne Is Nothing Then
            ' The antenna counts as delivering positions only when it is connected (or a file is
            ' replayed) and there is a GGA sentence whose latitude text is not '0'.
            If (GPS_Antenne.Antenne_verbunden OrElse Me._Daten_aus_Datei_Testmodus) AndAlso Not akt_Daten Is Nothing AndAlso Not akt_Daten.GGA Is Nothing AndAlso akt_Daten.GGA.Daten_GGA.Breite <> "0" Then
                'dann ist die Eingangsbedingung erfüllt: Antenne liefert Positionen
                Me.Zeige_Verbindung_Antenne(True)
            Else
                Me.Zeige_Verbindung_Antenne(False)
            End If
            ' Correction data are shown as present only with fix code 2 and a receiver correction
            ' connection. In test mode the fix code alone decides.
            If (GPS_Antenne.Echtzeitkorrekturen_verbunden OrElse Me._Daten_aus_Datei_Testmodus) Then
                Me.Zeige_Verbindung_Daten(akt_Fix = 2)
            Else
                Me.Zeige_Verbindung_Daten(False)
            End If
        Else
            Me.Zeige_Verbindung_Antenne(False)
            Me.Zeige_Verbindung_Daten(False)
        End If


        ' Repaints the DetailView when any shown state differs from the values remembered at the
        ' end of the previous call. The data comparison uses the receiver flag and the fix code,
        ' without the test-mode override used for the image above.
        If Not Me._GPS_Status_Ausgangswerte_angezeigt OrElse Me._letzte_Anzahl_Satelliten_Gesamt <> akt_Anzahl_Satelliten_Gesamt OrElse Me._letzter_Fix_Status <> akt_Fix OrElse (Not GPS_Antenne Is Nothing AndAlso Me._letzter_Antennen_Status <> GPS_Antenne.Antenne_verbunden) OrElse (Not GPS_Antenne Is Nothing AndAlso Me._letzter_Daten_Status <> (GPS_Antenne.Echtzeitkorrekturen_verbunden AndAlso akt_Fix = 2)) Then
            Me.DetailView_MideVo1.Invalidate()
        End If

        ' Remembered for the comparison on the next call. After the first call, the flag below
        ' limits redrawing to real changes.
        Me._letzte_Anzahl_Satelliten_Gesamt = akt_Anzahl_Satelliten_Gesamt
        Me._letzter_Fix_Status = akt_Fix
        If Not GPS_Antenne Is Nothing Then
            Me._letzter_Antennen_Status = GPS_Antenne.Antenne_verbunden
            Me._letzter_Daten_Status = (GPS_Antenne.Echtzeitkorrekturen_verbunden AndAlso akt_Fix = 2)
        Else
            Me._letzter_Antennen_Status = False
            Me._letzter_Daten_Status = False
        End If
        Me._GPS_Status_Ausgangswerte_angezeigt = True
    End Sub

    ''' <summary>
    ''' Maps the fix code to an image. Any value other than 0, 1 and 2 shows the Fix3 image.
    ''' </summary>
    Private Sub Zeige_Fix_Status(ByVal Fix As Integer)
        'ItemPic_Fix
        Select Case Fix
            Case 0
                Me.ItemPic_Fix.Image = My.Resources.Fix0_Farbe

            Case 1
                Me.ItemPic_Fix.Image = My.Resources.Fix1_Farbe

            Case 2
                Me.ItemPic_Fix.Image = My.Resources.Fix2_Farbe

            Case Else
                Me.ItemPic_Fix.Image = My.Resources.Fix3_Farbe
        End Select
    End Sub

    ''' <summary>
    ''' Chooses the image for the satellite count and clamps out-of-range values: negative counts
    ''' show image 0, and counts at or above the list size show the last image (for example 20 with
    ''' 13 images shows index 12). A scaling factor of 1 uses the small list, any other factor the
    ''' 64 list. The second tab's picture gets the same image.
    ''' </summary>
    Private Sub Zeige_Satelliten_Summe(ByVal Anzahl As Integer)
        'ItemPic_Satelliten_Summe
        If Skalierungsfaktor_X = 1 Then
            If Anzahl >= 0 AndAlso Anzahl < Me._GPS_Form.ImageList_Sat_S.Images.Count Then
                Me.ItemPic_Satelliten_Summe.Image = Me._GPS_Form.ImageList_Sat_S.Images(Anzahl)
            ElseIf Anzahl < 0 Then
                Me.ItemPic_Satelliten_Summe.Image = Me._GPS_Form.ImageList_Sat_S.Images(0)
            Else
                Me.ItemPic_Satelliten_Summe.Image = Me._GPS_Form.ImageList_Sat_S.Images(Me._GPS_Form.ImageList_Sat_S.Images.Count - 1)
            End If
        Else
            If Anzahl >= 0 AndAlso Anzahl < Me._GPS_Form.ImageList_Sat_S.Images.Count Then
                Me.ItemPic_Satelliten_Summe.Image = Me._GPS_Form.ImageList_Sat_S64.Images(Anzahl)
            ElseIf Anzahl < 0 Then
                Me.ItemPic_Satelliten_Summe.Image = Me._GPS_Form.ImageList_Sat_S64.Images(0)
            Else
                Me.ItemPic_Satelliten_Summe.Image = Me._GPS_Form.ImageList_Sat_S64.Images(Me._GPS_Form.ImageList_Sat_S.Images.Count - 1)
            End If
        End If
        'Zweite Anzeige ebenfalls aktualisieren
        Me.ItemPic_Satelliten_Summe2.Image = Me.ItemPic_Satelliten_Summe.Image
    End Sub

    ''' <summary>
    ''' Image 0 of the connection list means connected and image 1 not connected. The 32 list is
    ''' used when the display is scaled, and the picture on the second tab is kept in step.
    ''' </summary>
    Private Sub Zeige_Verbindung_Antenne(ByVal Verbunden As Boolean)
        'ItemPic_Antennenstatus
        If Skalierungsfaktor_X = 1 Then
            If Verbunden Then
                Me.ItemPic_Antennenstatus.Image = Me._GPS_Form.ImageList_Verbindung.Images(0)
            Else
                Me.ItemPic_Antennenstatus.Image = Me._GPS_Form.ImageList_Verbindung.Images(1)
            End If
        Else
            If Verbunden Then
                Me.ItemPic_Antennenstatus.Image = Me._GPS_Form.ImageList_Verbindung32.Images(0)
            Else
                Me.ItemPic_Antennenstatus.Image = Me._GPS_Form.ImageList_Verbindung32.Images(1)
            End If
        End If
        'Zweite Anzeige ebenfalls aktualisieren
        Me.ItemPic_Antennenstatus2.Image = Me.ItemPic_Antennenstatus.Image
    End Sub

    ''' <summary>
    ''' Indices 2 and 3 of the same connection lists stand for correction data present and absent.
    ''' </summary>
    Private Sub Zeige_Verbindung_Daten(ByVal Verbunden As Boolean)
        'ItemPic_Datenstatus
        If Skalierungsfaktor_X = 1 Then
            If Verbunden Then
                Me.ItemPic_Datenstatus.Image = Me._GPS_Form.ImageList_Verbindung.Images(2)
            Else
                Me.ItemPic_Datenstatus.Image = Me._GPS_Form.ImageList_Verbindung.Images(3)
            End If
        Else
            If Verbunden Then
                Me.ItemPic_Datenstatus.Image = Me._GPS_Form.ImageList_Verbindung32.Images(2)
            Else
                Me.ItemPic_Datenstatus.Image = Me._GPS_Form.ImageList_Verbindung32.Images(3)
            End If
        End If
        'Zweite Anzeige ebenfalls aktualisieren
        Me.ItemPic_Datenstatus2.Image = Me.ItemPic_Datenstatus.Image
    End Sub

    ''' <summary>
    ''' Stops both timers before releasing anything, so no tick runs against the cleared cache.
    ''' _GPS_Daten ends as Nothing, so the control must not be used again afterwards.
    ''' </summary>
    Public Sub Schließen_und_Aufräumen()
        Me.tmr_GPS_Daten.Enabled = False
        Me.tmrUhrzeit.Enabled = False

        _Daten_aus_Datei_Testmodus = False
        If Not _Daten_aus_Datei_StreamReader Is Nothing Then
            _Daten_aus_Datei_StreamReader.Close()
            _Daten_aus_Datei_StreamReader = Nothing
        End If
        Me._GPS_Daten.Clear()
        Me._GPS_Daten.TrimExcess()
        Me._GPS_Daten = Nothing

        Call Funktionen.GC_Release(50, 50)
    End Sub

    ''' <summary>
    ''' Recomputes the angle shown on the current tab from the current inputs. It is called by the
    ''' radius fields, reference changes, page changes, the clock timer, Start, the point picker and
    ''' the measurement stop. Apart from _Berechnung and the guard, it writes only display items.
    ''' </summary>
    Private Sub Berechnen()
        ' Berechnet Schnittwinkel bzw. Richtungswinkel
        If _Berechnung_Läuft Then Exit Sub

        Select Case Me.DetailView_MideVo1.CurrentPageIndex
            Case 0
                ' erster Reiter: Bogenschnittberechnung
                If Not Me._GPS_Punkt1 Is Nothing AndAlso Not Me._GPS_Punkt2 Is Nothing AndAlso Me._GPS_Punkt1.Anzahl_der_Epochen > 0 AndAlso Me._GPS_Punkt2.Anzahl_der_Epochen > 0 Then

                    ' Bogenschnitt..
                    _Berechnung_Läuft = True
                    ' A fresh KreisBogenschnitt is built on every run and kept in _Berechnung,
                    ' where cmdOK_Click and GPS_Punkt_nach_Schnitt read its Status and Werte. The
                    ' centres are the GPS coordinates of P1 and P2, passed in the order Y, X, Z.
                    _Berechnung = New Formeln.KreisBogenschnitt()
                    _Berechnung.MP1 = New NorbeTia.Formeln.Ortho(Me._GPS_Punkt1.Y_Koordinate_GPS, Me._GPS_Punkt1.X_Koordinate_GPS, Me._GPS_Punkt1.Z_Koordinate_GPS)
                    _Berechnung.MP2 = New NorbeTia.Formeln.Ortho(Me._GPS_Punkt2.Y_Koordinate_GPS, Me._GPS_Punkt2.X_Koordinate_GPS, Me._GPS_Punkt2.Z_Koordinate_GPS)

                    Dim Strecke_MP As Double = 0.0
                    Dim Richtung_MP As Double = 0.0
                    Call Funktionen.Richtungswinkel(Strecke_MP, Richtung_MP, _Berechnung.MP1, _Berechnung.MP2, False)

                    ' The radii come straight from S1 and S2. Right after Leeren, or before any
                    ' input, both are 0, and the resulting status is displayed like any other.
                    _Berechnung.R1 = CDbl(txtStreckeS1.Value)
                    _Berechnung.R2 = CDbl(txtStreckeS2.Value)

                    _Berechnung.Init()
                    _Berechnung.Rechnen()

                    ' Status OK and Unbekannter_Code both show the angle, converted with
                    ' Bogenmaß_zu_Gradmaß, rounded to whole units and labelled Gon. The four
                    ' failure states show a pink message instead.
                    Select Case _Berechnung.Status
                        Case KreisBogenschnitt.InitCodes.OK, KreisBogenschnitt.InitCodes.Unbekannter_Code
                            itmSchnittwinkel.Text = NorbeTia.Basis.Funktionen.Runden(NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(_Berechnung.SchnittWinkel), 0) & " Gon"
                            itmSchnittwinkel.TextBackColor = Farbe_OK
                        Case KreisBogenschnitt.InitCodes.Bogenpunkte_Identisch
                            itmSchnittwinkel.Text = "P1/P2 identisch!"
                            itmSchnittwinkel.TextBackColor = Farbe_Fehler
                        Case KreisBogenschnitt.InitCodes.Kein_Schnittpunkt
                            itmSchnittwinkel.Text = "kein Schnitt möglich!"
                            itmSchnittwinkel.TextBackColor = Farbe_Fehler
                        Case KreisBogenschnitt.InitCodes.Nur_ein_Schnittpunkt
                            itmSchnittwinkel.Text = "nur ein Schnittpunkt!"
                            itmSchnittwinkel.TextBackColor = Farbe_Fehler
                        Case KreisBogenschnitt.InitCodes.Schleifend
                            itmSchnittwinkel.Text = "schleifender Schnitt!"
                            itmSchnittwinkel.TextBackColor = Farbe_Fehler
                    End Select
                Else
                    ' Until both points have epochs the angle reads '-', and _Berechnung keeps
                    ' whatever object an earlier run left.
                    itmSchnittwinkel.Text = "-"
                    itmSchnittwinkel.TextBackColor = Farbe_OK
                End If

            ' Second tab: index 0 shows the sun angle; any other index shows the bearing to the
            ' reference point once Referenzpunkt_ermitteln has found its position.
            Case Else
                ' zweiter Reiter: Richtungswinkel anzeigen
                If cmbReferenz.SelectedIndex = 0 Then
                    ' Sonnenwinkel:
                    Dim Sonnenwinkel As Double

                    ' neues Punkt-Objekt mit den Sonnenkoordinaten erzeugen
                    Dim Verschnittpunkt_und_Sonne As New frmGPS_Messung.PNR_gemittelte_Koordinaten
                    ' P1's GPS coordinates go into the structure, plus the newest cached GGA
                    ' position when one exists. Without one, the GGA fields keep their defaults.
                    With Verschnittpunkt_und_Sonne
                        .X = Me._GPS_Punkt1.X_Koordinate_GPS
                        .Y = Me._GPS_Punkt1.Y_Koordinate_GPS
                        .Z = Me._GPS_Punkt1.Z_Koordinate_GPS

                        Dim akt_Daten As GNSS_Datensatz = NorbeTia.GNSS.Funktionen.Hole_aktuellsten_Satz_aus_Cache(Me._GPS_Daten, GNSS_Datensatz.mögliche_Arten.GGA)
                        If Not akt_Daten Is Nothing Then
                            ' NMEA writes latitude as ddmm.mmmm and longitude as dddmm.mmmm.
                            ' Dividing by 100 puts the whole degrees before the point and the
                            ' minutes, scaled by 1/100, after it: 4807.038 becomes 48.07038.
                            .GGA_Breite = CDbl(akt_Daten.Daten_GGA.Breite) / 100.0
                            .GGA_Länge = CDbl(akt_Daten.Daten_GGA.Länge) / 100.0
                        End If
                    End With

                    Sonnenwinkel = Funktionen.GPS.Absteckung_Sonnenwinkel(Verschnittpunkt_und_Sonne)

                    ' Shown with up to four decimals, exactly as Absteckung_Sonnenwinkel returns
                    ' it, without any conversion.
                    itmWinkel.Text = Sonnenwinkel.ToString("0.####")
                ElseIf _Referenzpunkt_Lage Is Nothing = False Then
                    'Richtungswinkel
                    Dim Richtungswinkel_Bogenmaß As Double
                    Dim Strecke As Double
                    ' Bearing from P1's GPS position to the reference position in radians,
                    ' converted afterwards with the same Bogenmaß_zu_Gradmaß helper as the
                    ' intersection angle.
                    Call Funktionen.Richtungswinkel(Strecke, Richtungswinkel_Bogenmaß, _GPS_Punkt1.Y_Koordinate_GPS, _GPS_Punkt1.X_Koordinate_GPS, Me._Referenzpunkt_Lage.Y, Me._Referenzpunkt_Lage.X, False, Double.MaxValue)

                    Dim Richtungswinkel As Double = NorbeTia.Basis.Funktionen.Bogenmaß_zu_Gradmaß(Richtungswinkel_Bogenmaß)
                    itmWinkel.Text = Richtungswinkel.ToString("0.####")
                Else
                    ' nichts gewählt
                    itmWinkel.Text = "-"
                End If

        End Select

        _Berechnung_Läuft = False
    End Sub

    ''' <summary>
    ''' Handles both radius fields, so each edit of S1 or S2 recomputes the intersection angle at
    ''' once.
    ''' </summary>
    Private Sub txtStreckeS1_Changed(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles txtStreckeS1.Changed, txtStreckeS2.Changed

        Call Me.Berechnen()
    End Sub

    ''' <summary>
    ''' The result is a shallow copy of P1: the assignments below leave P1 unchanged, so each read
    ''' starts from P1's own coordinates. The lists (line captures, data, photos) are shared with P1.
    ''' </summary>
    Public ReadOnly Property GPS_Punkt_nach_Schnitt() As GPS_Punkt
        Get
            ' The new GPS_Punkt(0) is replaced by P1's copy straight away. P1's GPS Y and X are
            ' kept aside for the '[alt: Y / X]' note added at the end.
            Dim GPS_Punkt As New GPS_Punkt(0)

            Dim akt_GPS_Y As Double
            Dim akt_GPS_X As Double

            GPS_Punkt = _GPS_Punkt1.Kopie()
            akt_GPS_Y = GPS_Punkt.Y_Koordinate_GPS
            akt_GPS_X = GPS_Punkt.X_Koordinate_GPS

            Select Case Me.DetailView_MideVo1.CurrentPageIndex
                ' This branch reads _Berechnung.Werte, which cmdOK_Click checks before it sets
                ' DialogResult to OK. So this property should be read only after a confirmed first
                ' tab.
                Case 0
                    'Qualitäten: jeweils den ungünstigeren Wert übernehmen
                    If _GPS_Punkt2.Anzahl_der_Epochen < GPS_Punkt.Anzahl_der_Epochen Then GPS_Punkt.Anzahl_der_Epochen = _GPS_Punkt2.Anzahl_der_Epochen
                    If IsNumeric(_GPS_Punkt2.HDOP) AndAlso IsNumeric(GPS_Punkt.HDOP) AndAlso CDbl(_GPS_Punkt2.HDOP) > CDbl(GPS_Punkt.HDOP) Then GPS_Punkt.HDOP = _GPS_Punkt2.HDOP
                    If IsNumeric(_GPS_Punkt2.VDOP) AndAlso IsNumeric(GPS_Punkt.VDOP) AndAlso CDbl(_GPS_Punkt2.VDOP) > CDbl(GPS_Punkt.VDOP) Then GPS_Punkt.VDOP = _GPS_Punkt2.VDOP
                    If IsNumeric(_GPS_Punkt2.KQ2D) AndAlso IsNumeric(GPS_Punkt.KQ2D) AndAlso CDbl(_GPS_Punkt2.KQ2D) > CDbl(GPS_Punkt.KQ2D) Then GPS_Punkt.KQ2D = _GPS_Punkt2.KQ2D
                    If IsNumeric(_GPS_Punkt2.KQ3D) AndAlso IsNumeric(GPS_Punkt.KQ3D) AndAlso CDbl(_GPS_Punkt2.KQ3D) > CDbl(GPS_Punkt.KQ3D) Then GPS_Punkt.KQ3D = _GPS_Punkt2.KQ3D
                    If IsNumeric(_GPS_Punkt2.PDOP) AndAlso IsNumeric(GPS_Punkt.PDOP) AndAlso CDbl(_GPS_Punkt2.PDOP) > CDbl(GPS_Punkt.PDOP) Then GPS_Punkt.PDOP = _GPS_Punkt2.PDOP
                    If IsNumeric(_GPS_Punkt2.SV) AndAlso IsNumeric(GPS_Punkt.SV) AndAlso CInt(_GPS_Punkt2.SV) < CInt(GPS_Punkt.SV) Then GPS_Punkt.SV = _GPS_Punkt2.SV

                    ' The intersection result is rounded to three decimals, and the plain
                    ' coordinates are set equal to the GPS ones.
                    GPS_Punkt.X_Koordinate_GPS = NorbeTia.Basis.Funktionen.Runden(Me._Berechnung.Werte.X, 3)
                    GPS_Punkt.X_Koordinate = GPS_Punkt.X_Koordinate_GPS
                    GPS_Punkt.Y_Koordinate_GPS = NorbeTia.Basis.Funktionen.Runden(_Berechnung.Werte.Y, 3)
                    GPS_Punkt.Y_Koordinate = GPS_Punkt.Y_Koordinate_GPS

                    ' Height mode from cmbHöhe: 0 takes P1's height, 1 takes P2's, 2 the mean
                    ' (101.20 and 101.26 give 101.23), and 3 takes P2's height and marks the SY
                    ' code with a leading '-'.
                    Select Case cmbHöhe.SelectedIndex
                        Case 0
                            ' von P1
                            GPS_Punkt.Z_Koordinate_GPS = Me._GPS_Punkt1.Z_Koordinate_GPS

                        Case 1
                            ' von P2
                            GPS_Punkt.Z_Koordinate_GPS = Me._GPS_Punkt2.Z_Koordinate_GPS

                        Case 2
                            ' mitteln
                            GPS_Punkt.Z_Koordinate_GPS = (Me._GPS_Punkt1.Z_Koordinate_GPS + Me._GPS_Punkt2.Z_Koordinate_GPS) / 2

                        Case 3
                            ' keine: Höhe von P2 übernehmen und SY mit "-" kennzeichnen
                            GPS_Punkt.Z_Koordinate_GPS = Me._GPS_Punkt2.Z_Koordinate_GPS

                            ' The '-' is added only once: an empty SY becomes '-', 'AB' becomes
                            ' '-AB', and '-AB' stays as it is.
                            If GPS_Punkt.SY Is Nothing OrElse GPS_Punkt.SY.Trim() = String.Empty Then
                                GPS_Punkt.SY = "-"
                            ElseIf Not GPS_Punkt.SY.Trim().StartsWith("-") Then
                                ' nur "-" voranstellen, falls noch nicht vorhanden
                                GPS_Punkt.SY = "-" & GPS_Punkt.SY.Trim()
                            End If
                    End Select

                    ' A GPS height of exactly 0 is left alone, so Z_Koordinate keeps the copied P1
                    ' value. Otherwise the copy's antenna height is subtracted.
                    If GPS_Punkt.Z_Koordinate_GPS <> 0 Then GPS_Punkt.Z_Koordinate = GPS_Punkt.Z_Koordinate_GPS - GPS_Punkt.Antennenhöhe

                    ' The note records both radii as typed, for example 'IM 12.5 8.3'. The old
                    ' coordinates are appended after the Select.
                    GPS_Punkt.Bemerkung_intern = "IM " & txtStreckeS1.Text & " " & txtStreckeS2.Text


                    'Sonne oder Richtungswinkel
                Case Else
                    ' 2. Reiter: Sonnenwinkel oder Richtungswinkel steuern Koordinaten des  Punktes
                    If cmbReferenz.SelectedIndex = 0 Then
                        ' Sonne

                        ' neues Punkt-Objekt mit den Sonnenkoordinaten erzeugen
                        Dim Verschnittpunkt_und_Sonne As New frmGPS_Messung.PNR_gemittelte_Koordinaten
                        With Verschnittpunkt_und_Sonne
                            .X = Me._GPS_Punkt1.X_Koordinate_GPS
                            .Y = Me._GPS_Punkt1.Y_Koordinate_GPS
                            .Z = Me._GPS_Punkt1.Z_Koordinate_GPS

                            Dim akt_Daten As GNSS_Datensatz = NorbeTia.GNSS.Funktionen.Hole_aktuellsten_Satz_aus_Cache(Me._GPS_Daten, GNSS_Datensatz.mögliche_Arten.GGA)
                            If Not akt_Daten Is Nothing Then
                                .GGA_Breite = CDbl(akt_Daten.Daten_GGA.Breite) / 100.0
                                .GGA_Länge = CDbl(akt_Daten.Daten_GGA.Länge) / 100.0
                            End If
                        End With

                        ' The sun angle is scaled by 400/360 (90 becomes 100) and passed through
                        ' Gradmaß_zu_Bogenmaß, the counterpart of the helper whose output
                        ' Berechnen labels Gon, to get radians for Sin and Cos.
                        Dim Sonnenwinkel As Double = NorbeTia.Basis.Funktionen.Gradmaß_zu_Bogenmaß(Funktionen.GPS.Absteckung_Sonnenwinkel(Verschnittpunkt_und_Sonne) * (400 / 360))

                        ' The sine goes to Y and the cosine to X, so the angle runs from the X
                        ' axis toward the Y axis. At π/2, a distance of 10 gives dY 10 and dX 0.
                        Dim GPS_Dy As Double = CDbl(Math.Sin(Sonnenwinkel) * txtStrecke.Value)
                        Dim GPS_dx As Double = CDbl(Math.Cos(Sonnenwinkel) * txtStrecke.Value)

                        GPS_Punkt.X_Koordinate_GPS = NorbeTia.Basis.Funktionen.Runden(GPS_Punkt.X_Koordinate_GPS + GPS_dx, 3)
                        GPS_Punkt.X_Koordinate = GPS_Punkt.X_Koordinate_GPS
                        GPS_Punkt.Y_Koordinate_GPS = NorbeTia.Basis.Funktionen.Runden(GPS_Punkt.Y_Koordinate_GPS + GPS_Dy, 3)
                        GPS_Punkt.Y_Koordinate = GPS_Punkt.Y_Koordinate_GPS

                        ' The note stores the distance text and the radian value used above,
                        ' rounded to four decimals.
                        GPS_Punkt.Bemerkung_intern = "IM " & txtStrecke.Text & " (Sonne " & NorbeTia.Basis.Funktionen.Runden(Sonnenwinkel, 4) & ")"

                    Else
                        ' Richtungswinkel
                        'falls gültiger Punkt etc.: Referenzpunkt über Funktion setzen.
                        Call Me.Referenzpunkt_ermitteln()


                        ' Referenzpunkt_ermitteln runs again first, so the result uses the PNR
                        ' field as it is now. If no position is found, the copy keeps P1's
                        ' coordinates.
                        If _Referenzpunkt Is Nothing = False AndAlso _Referenzpunkt_Lage Is Nothing = False Then
                            Dim Strecke As New Formeln.Kleinpunktberechnung
                            Strecke.Höhen = True
                            Strecke.PA = New NorbeTia.Formeln.Ortho(_GPS_Punkt1.Y_Koordinate_GPS, _GPS_Punkt1.X_Koordinate_GPS, 0.0)
                            Strecke.PE = New NorbeTia.Formeln.Ortho(_Referenzpunkt_Lage.Y, _Referenzpunkt_Lage.X, 0.0)

                            Strecke.Y = 0.0
                            ' Start PA is P1 and end PE is the reference position, both with
                            ' height 0. The entered distance is passed as X, with Y and the PA/PE
                            ' offsets set to 0.
                            Strecke.X = CDbl(txtStrecke.Value)
                            Strecke.PAX = 0.0
                            Strecke.PAY = 0.0
                            Strecke.PEX = 0.0
                            Strecke.PEY = 0.0

                            Strecke.Init()
                            Strecke.Rechnen()

                            GPS_Punkt.X_Koordinate_GPS = NorbeTia.Basis.Funktionen.Runden(Strecke.m_Werte.X, 3)
                            GPS_Punkt.X_Koordinate = GPS_Punkt.X_Koordinate_GPS
                            GPS_Punkt.Y_Koordinate_GPS = NorbeTia.Basis.Funktionen.Runden(Strecke.m_Werte.Y, 3)
                            GPS_Punkt.Y_Koordinate = GPS_Punkt.Y_Koordinate_GPS

                            GPS_Punkt.Bemerkung_intern = "IM " & txtStrecke.Text & " (PNR " & _Referenzpunkt.Punktnummer & ")"
                        End If
                    End If
            End Select

            ' Appended on every path, including tab 2 with no reference found: P1's previous GPS Y
            ' and X, rounded to three decimals.
            GPS_Punkt.Bemerkung_intern &= " [alt: " & NorbeTia.Basis.Funktionen.Runden(akt_GPS_Y, 3) & " / " & NorbeTia.Basis.Funktionen.Runden(akt_GPS_X, 3) & "]"

            Return GPS_Punkt
        End Get
    End Property

    ''' <summary>
    ''' Besides writing the clock text, each tick runs Berechnen, so the displayed angle follows the
    ''' current inputs.
    ''' </summary>
    Private Sub tmrUhrzeit_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrUhrzeit.Tick
        ' Datum/Uhrzeit anzeigen und Richtungswinkel/Sonnenstand neu berechnen
        itmDatumUhrzeit.Text = Now.ToString("dd.MM.yyyy") & " / " & Now.ToString("HH:mm") & " Uhr"
        Call Berechnen()

        ' The timer stays on after each run. Calling this directly, as Leeren does,
        ' starts it too.
        tmrUhrzeit.Enabled = True
    End Sub

#Region " Events Formular "
    ''' <summary>
    ''' Type 1 (reference point) shows the PNR button, the PNR field and Item15; type 0 shows Item13
    ''' and the date/time item. The sketch image follows the choice, but only while an entry is
    ''' selected and ImageList_Referenzrichtung holds images.
    ''' </summary>
    Private Sub cmbReferenz_Changed(sender As Object, e As ItemEventArgs) Handles cmbReferenz.Changed
        ' Sichtbarkeit Control PNR
        cmdReferenzPNR.Visible = cmbReferenz.SelectedIndex = 1
        txtReferenzPNR.Visible = cmbReferenz.SelectedIndex = 1
        Item15.Visible = cmbReferenz.SelectedIndex = 1

        Item13.Visible = cmbReferenz.SelectedIndex = 0
        itmDatumUhrzeit.Visible = cmbReferenz.SelectedIndex = 0

        ' Bild Referenzrichtung
        If cmbReferenz.SelectedIndex >= 0 AndAlso ImageList_Referenzrichtung.Images.Count > 0 Then
            ItemPic_Skizze_Referenzrichtung.Image = If(cmbReferenz.SelectedIndex = 0, My.Resources.Referenzrichtung_Sonne, My.Resources.Referenzrichtung_Punkt)
        End If
    End Sub

    ''' <summary>
    ''' Also wired to cmbReferenz.Changed, so a change of reference type triggers a recomputation
    ''' besides the visibility update above.
    ''' </summary>
    Private Sub txtReferenzPNR_Changed(sender As Object, e As ItemEventArgs) Handles txtReferenzPNR.Changed, cmbReferenz.Changed
        ' Wert geändert => neu berechnen
        Call Berechnen()
    End Sub

    ''' <summary>
    ''' PNR_Vervollständigen raises this event itself after completing a number, so the reference is
    ''' resolved on both paths.
    ''' </summary>
    Private Sub txtReferenzPNR_LostFocus(sender As Object, e As ItemEventArgs) Handles txtReferenzPNR.LostFocus
        ' PNR wurde eingegeben: Referenzpunkt setzen
        Call Referenzpunkt_ermitteln()
    End Sub

    ''' <summary>
    ''' Clears the previous reference first, so a failed lookup leaves both fields Nothing. Empty
    ''' text and '0' count as no entry; '0' is what PNR_Vervollständigen stores when completion
    ''' finds nothing.
    ''' </summary>
    Private Sub Referenzpunkt_ermitteln()
        ' falls gültiger Punkt etc.: Referenzpunkt über Funktion setzen.
        _Referenzpunkt = Nothing
        _Referenzpunkt_Lage = Nothing
        If Not txtReferenzPNR.Value Is Nothing AndAlso Not txtReferenzPNR.Value = "" AndAlso Not txtReferenzPNR.Value = "0" Then
            Dim AktuellePunktnummer As String = CStr(txtReferenzPNR.Value)

            Dim akt_Punkt_gefunden As Punkt
            Dim akt_Lage As Lage
            Dim akt_Höhe As Höhe
            Dim akt_LST As String
            Dim Index As Integer = -1
            akt_Punkt_gefunden = Funktionen.Ermittle_Punkt_zu_PNR(AktuellePunktnummer, Index)
            akt_Lage = Nothing
            akt_Höhe = Nothing

            If Not akt_Punkt_gefunden Is Nothing Then
                akt_LST = MIDEVO_INI.INI_Wert_lesen(MIDEVO_INI.INIWert.GPS_LST)

                'ALT oder NEU:
                If Not txtReferenzPNR.Tag Then
                    ' The field's Tag, set from ist_Altpunkt when a point is picked in the point
                    ' matrix, selects the ALT lookup; otherwise the current position is taken. The
                    ' INI value GPS_LST is passed to both lookups.
                    Call Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_aktuell(akt_Punkt_gefunden, akt_Lage, akt_Höhe, akt_LST, _
                                                                            "", False, True, False)
                Else
                    Call Funktionen.Punkt_Standard_Lage_und_Höhe_ermitteln_nur_ALT(akt_Punkt_gefunden, akt_Lage, akt_Höhe, akt_LST, _
                                                                           "", False, True, False)
                End If

                ' A point without a position is not accepted as a reference.
                If Not akt_Lage Is Nothing Then
                    _Referenzpunkt = akt_Punkt_gefunden
                    _Referenzpunkt_Lage = akt_Lage
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Completes the typed reference PNR with Ermittle_Ähnliche_PNR, then raises the field's
    ''' Changed and LostFocus itself, so Berechnen and Referenzpunkt_ermitteln run with the new
    ''' value. It acts only while the DetailView has focus and the PNR field is selected; errors go
    ''' to Fehlerdialog.
    ''' </summary>
    Private Sub PNR_Vervollständigen(Optional ByVal Liste_erzwingen As Boolean = False, Optional ByVal Neueingabe_erzwingen As Boolean = False, Optional ByVal automatisch_Weiterspringen As Boolean = True, Optional ByVal übereinstimmende_PNR_auch_ohne_passenden_LST_listen As Boolean = False)
        'Vervollständigen eines eingegebenen Punktnummern Elements
        Try
            If Me.DetailView_MideVo1.Focused Then
                Call Me.Aktualisiere_Detailview_Werte(True)

                'Prüfen, ob selektiertes Item ein PNR-Feld ist
                Dim aktItem As Renvaren.Controls.DetailView.Item = Me.DetailView_MideVo1.SelectedItem

                If aktItem Is txtReferenzPNR Then
                    If aktItem.Text <> "" AndAlso aktItem.Text <> "0" = True Then
                        If Not Neueingabe_erzwingen Then
                            aktItem.Value = Funktionen.Ermittle_Ähnliche_PNR(CStr(aktItem.Value), Nothing, True, Liste_erzwingen, True, "", übereinstimmende_PNR_auch_ohne_passenden_LST_listen, aktItem.Tag)
                        End If

                        ' An empty completion result is stored as '0', which
                        ' Referenzpunkt_ermitteln treats as no entry.
                        If aktItem.Text = "" Then aktItem.Value = "0"
                    End If

                    'Events des Items ausführen lassen
                    Dim Eventargs As New Renvaren.Controls.DetailView.ItemEventArgs()

                    aktItem.OnChanged(aktItem, Eventargs)
                    aktItem.OnLostFocus(aktItem, Eventargs)

                    ' Completion may have shown a selection dialog, so the parent form is brought
                    ' back to the front afterwards.
                    BringToFront_nach_Dialog()

                    ' Focus moves on only when a usable PNR remains. With '' or '0', the field
                    ' stays selected for a new entry.
                    If automatisch_Weiterspringen = True Then
                        If Not aktItem.Text = "" AndAlso Not aktItem.Text = "0" = True Then
                            Call Me.nächstes_Control()
                        Else
                            Me.DetailView_MideVo1.SelectedItem = aktItem
                        End If
                    Else
                        Me.DetailView_MideVo1.SelectedItem = aktItem
                    End If
                End If
            End If

        Catch ex As Exception
            Call Funktionen.Fehlerdialog(ex, "Fehler beim Vervollständigen der PNR!")
        End Try
    End Sub

    ''' <summary>
    ''' Disables and re-enables the parent form, then brings it and this control to the front, with
    ''' DoEvents after each step so the change is processed before the next one. It needs a parent
    ''' form.
    ''' </summary>
    Private Sub BringToFront_nach_Dialog()
        Me.ParentForm.Enabled = False
        Me.ParentForm.Enabled = True
        System.Windows.Forms.Application.DoEvents()
        Me.ParentForm.BringToFront()
        System.Windows.Forms.Application.DoEvents()
        Me.Focus()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The selected item is saved before UpdateControl and set back afterwards, so taking over the
    ''' typed values does not move the selection.
    ''' </summary>
    Private Sub Aktualisiere_Detailview_Werte(Optional ByVal Events_ignorieren As Boolean = True)
        ' aktuelle Eingaben der Detailview-Items übernehmen, Auswahl beibehalten
        Dim sel As Object = Me.DetailView_MideVo1.SelectedItem
        Me.DetailView_MideVo1.UpdateControl()
        Me.DetailView_MideVo1.SelectedItem = sel
    End Sub

    ''' <summary>
    ''' Every page switch triggers Berechnen, which chooses its work from CurrentPageIndex.
    ''' </summary>
    Private Sub DetailView_MideVo1_PageChanging(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.PageChangeEventArgs) Handles DetailView_MideVo1.PageChanging
        ' Zwischen den Seiten gewechselt
        Call Me.Berechnen()
    End Sub

    ''' <summary>
    ''' Shows the point matrix for picking one reference point. The previous instance goes through
    ''' Form_Dispose_x86 and whatever it returns is reused; a new form is created only when it comes
    ''' back as Nothing.
    ''' </summary>
    Private Sub cmdPNR_Clicked(ByVal sender As Object, ByVal e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdReferenzPNR.Clicked
        ' frmPunktmatrix anzeigen und den Punkt holen:
        Dim frmPunktmatrix_Vor As Windows.Forms.Form = myfrmPunktmatrix
        Funktionen.Form_Dispose_x86(frmPunktmatrix_Vor)
        myfrmPunktmatrix = CType(frmPunktmatrix_Vor, frmPunktmatrix)
        If myfrmPunktmatrix Is Nothing Then myfrmPunktmatrix = New frmPunktmatrix(Nothing, 0)
        Dim Spaltenüberschriften_leer As String() = Nothing
        myfrmPunktmatrix.ReInit(Punkte, 1, True, True, False, Spaltenüberschriften_leer, 0, Berechnung.Typdefinitionen.Dateibeginn)
        myfrmPunktmatrix.ShowDialog()
        Dim gewählte_Punkte As List(Of frmPunktmatrix.Gewählter_Punkt) = myfrmPunktmatrix.Punktwahl_Gewählte_Punkte

        ' nach dem Dialog, wird das Hauptfenster in den Vordergrund gerufen.
        BringToFront_nach_Dialog()

        ' 2 Fälle prüfen: Punkt aus Punktmatrix gewählt oder nicht
        If gewählte_Punkte.Count = 1 Then
            ' Punkt gewählt
            txtReferenzPNR.Value = gewählte_Punkte(0).eg.Punktnummer
            ' Exactly one chosen point fills the field. Tag keeps whether it is an old point,
            ' which selects the ALT lookup in Referenzpunkt_ermitteln. Any other count leaves the
            ' field as it was and only restores the focus.
            txtReferenzPNR.Tag = gewählte_Punkte(0).ist_Altpunkt
            Me.DetailView_MideVo1.Focus()

            ' Fokusierung setzen
            Me.DetailView_MideVo1.SelectedItem = txtReferenzPNR
            txtReferenzPNR.SetFocus()

            ' zum nächsten Feld springen
            nächstes_Control()
        Else
            Me.DetailView_MideVo1.Focus()

            ' Fokusierung setzen
            Me.DetailView_MideVo1.SelectedItem = txtReferenzPNR
            txtReferenzPNR.SetFocus()
        End If

        ' Recomputes in both cases; the bearing on the second tab appears once
        ' Referenzpunkt_ermitteln has set _Referenzpunkt_Lage.
        Call Berechnen()
    End Sub
#End Region

End Class
