' Handles several parts of the GPS measuring form: choosing, adding, deleting and dimensioning
' stake-out axes, an unattended antenna test, the point-shift button, and switching the topography
' input layout. The antenna test runs entirely inside one click handler and keeps the UI alive
' with Application.DoEvents, so a second click on the same button re-enters the handler and only
' sets _Antennentest_abbrechen, which every wait loop polls. The axis handlers share
' _Achsabsteckung_Achsen and the two _Achsabsteckung_Achse_Maß fields, and each of them ends by
' refreshing the combo list or recalculating the stake-out tab.
Imports System.IO
Imports NorbeTia.Basis.Funktionen
Imports NorbeTia.Formeln

Partial Public Class frmGPS_Messung
  Inherits MideVo_Controls.Form

#Region "Achsabsteckung"

  Private Sub cmbAchse_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbAchse.Changed
    ' The combo's Tag acts as an on/off switch, so nothing runs while it is False. The stored
    ' dimensions are reset before the bounds checks, so an invalid selection leaves them at 0
    ' rather than at the previous axis's values.
    If cmbAchse.Tag Then
      _Achsabsteckung_Achse_Maß_A = 0
      _Achsabsteckung_Achse_Maß_E = 0
      If _Achsabsteckung_Achsen Is Nothing Then Exit Sub
      If cmbAchse.SelectedIndex < 0 OrElse cmbAchse.SelectedIndex > _Achsabsteckung_Achsen.Count - 1 Then Exit Sub
      With _Achsabsteckung_Achsen(cmbAchse.SelectedIndex)
        txtSG_Punkt_A.Text = .PNR_A
        ' Each point box's Tag carries that axis point's existing-point flag alongside its number.
        txtSG_Punkt_A.Tag = .PNR_A_ist_Altpunkt
        txtSG_Punkt_E.Text = .PNR_E
        txtSG_Punkt_E.Tag = .PNR_E_ist_Altpunkt
        _Achsabsteckung_Achse_Maß_A = .Maß_A
        _Achsabsteckung_Achse_Maß_E = .Maß_E
      End With
      If _Bearbeiten_Automatikmodus = False Then
        'Punktdaten auch einlesen!
        Dim Modus As Boolean = _Bearbeiten_Modus
        ' Edit mode is forced on and the axis-switch flag is raised only around the two
        ' txtPNR_LostFocus calls, which load the point data. Both are then put back so the rest of
        ' the form sees its previous state.
        _Bearbeiten_Modus = True
        _Achsabsteckung_Achse_wird_gewechselt = True
        txtPNR_LostFocus(txtSG_Punkt_A, New Renvaren.Controls.DetailView.ItemEventArgs)
        txtPNR_LostFocus(txtSG_Punkt_E, New Renvaren.Controls.DetailView.ItemEventArgs)
        _Achsabsteckung_Achse_wird_gewechselt = False
        _Bearbeiten_Modus = Modus
      End If
      Berechne_Achsabsteckung_Reiter()
    End If
  End Sub

  Private Sub cmdAchse_Hinzu_Click(sender As Object, e As EventArgs) Handles cmdAchse_Hinzu.Click
    ' The list is capped at 99 axes.
    If _Achsabsteckung_Achsen.Count = 99 Then
      Messagebox_mit_Standardbuttons_anzeigen("Es können maximal 99 Achsen je Meßstapel definiert werden!")
      Exit Sub
    End If
    ' The values on screen are written back into the current axis first, so switching to the new
    ' empty axis does not lose them.
    Achsabsteckung_Achse_aus_Anzeige_übernehmen()
    _Achsabsteckung_Achsen.Add(New Achse)
    Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
    ' Selecting the new last entry moves the display to the blank axis just added.
    cmbAchse.SelectedIndex = cmbAchse.Items.Length - 1
    DetailView1.SelectedItem = txtSG_Punkt_A
    txtSG_Punkt_A.SetFocus()
  End Sub


  Private Sub cmdAchse_Löschen_Click(sender As Object, e As EventArgs) Handles cmdAchse_Löschen.Click
    If Messagebox_mit_Standardbuttons_anzeigen("Gewählte Achsendefinition wirklich löschen?", MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.Yes Then
      ' The list is never left empty. Deleting the only axis clears the form and replaces it with
      ' one fresh, empty Achse.
      If cmbAchse.Items.Length = 1 Then
        Leeren(True)
        _Achsabsteckung_Achsen.Clear()
        _Achsabsteckung_Achsen.Add(New Achse)
        Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
      Else
        _Achsabsteckung_Achsen.RemoveAt(cmbAchse.SelectedIndex)
        Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
        ' Setting -1 first forces a real index change. For example, deleting index 1 of 3 leaves a
        ' new last index of 1, which equals the old index and would otherwise not register as a
        ' change.
        cmbAchse.SelectedIndex = -1
        cmbAchse.SelectedIndex = cmbAchse.Items.Length - 1
      End If
    End If
  End Sub

  Private Sub cmdAchse_Maße_Click(sender As Object, e As EventArgs) Handles cmdAchse_Maße.Click
    ' Stays Double.MinValue if any of the two points' records or positions is missing, or if the
    ' calculation throws. That value is passed to the dimension dialog in place of a real
    ' distance.
    Dim Strecke As Double = Double.MinValue
    Try
      'Strecke zwischen altem und neuem Achsanfangspunkt bestimmen
      If Not _Achsabsteckung_Punkt(0) Is Nothing AndAlso Not _Achsabsteckung_Punkt_Lagen(0) Is Nothing AndAlso Not _Achsabsteckung_Punkt(1) Is Nothing AndAlso Not _Achsabsteckung_Punkt_Lagen(1) Is Nothing Then
        Dim PA As Ortho
        ' A point without a height record is given height 0. The Y value is passed before the X
        ' value to the Ortho constructor.
        If _Achsabsteckung_Punkt_Höhen(0) Is Nothing Then
          PA = New Ortho(_Achsabsteckung_Punkt_Lagen(0).Y, _Achsabsteckung_Punkt_Lagen(0).X, 0)
        Else
          PA = New Ortho(_Achsabsteckung_Punkt_Lagen(0).Y, _Achsabsteckung_Punkt_Lagen(0).X, _Achsabsteckung_Punkt_Höhen(0).cs)
        End If
        Dim PE As Ortho
        If _Achsabsteckung_Punkt_Höhen(1) Is Nothing Then
          PE = New Ortho(_Achsabsteckung_Punkt_Lagen(1).Y, _Achsabsteckung_Punkt_Lagen(1).X, 0)
        Else
          PE = New Ortho(_Achsabsteckung_Punkt_Lagen(1).Y, _Achsabsteckung_Punkt_Lagen(1).X, _Achsabsteckung_Punkt_Höhen(1).cs)
        End If
        Dim VBA As New NorbeTia.Formeln.Formeln.Kleinpunktberechnung With {.Höhen = True, .PA = PA, .PE = PE}
        VBA.Init()
        VBA.Rechnen()
        Strecke = VBA.StreckeGer.Strecke
      End If
    Catch ex As Exception
      'unkritisch
      Strecke = Double.MinValue
    End Try
    ' Changes are written back, re-listed and recalculated only when the dimension dialog reports
    ' success.
    If Achsabsteckung_Maße_abfragen(_Achsabsteckung_Achse_Maß_A, _Achsabsteckung_Achse_Maß_E, Strecke) Then
      Achsabsteckung_Achse_aus_Anzeige_übernehmen()
      Achsabsteckung_Achsen_auflisten(cmbAchse, _Achsabsteckung_Achsen)
      Berechne_Achsabsteckung_Reiter()
    End If
    cmdAchse_Maße.Focus()
  End Sub

#End Region

#Region "GPS_Antennentest"

  Private Sub Antennentest_Text_anhängen(txt As String)
    ' Each line shows a local timestamp and is selected so the list scrolls to it. DoEvents makes
    ' it appear even while the test loop blocks the UI thread. The log file gets the text without
    ' a timestamp because the logger adds its own date and time.
    ListBox_Antennentest.Items.Add(Now.ToString("dd.MM.yyyy HH:mm:ss") & ": " & txt)
    ListBox_Antennentest.Focus()
    ListBox_Antennentest.SelectedIndex = ListBox_Antennentest.Items.Count - 1
    Application.DoEvents()
    Logdatei_Ausgabe(IO.Path.Combine(ProgrammPfad, "GPS_Koordinatenlog_Bildschirmausgabe.txt"), txt, eLogdatei_Datumsausgabe.Datum_und_Uhrzeit)
  End Sub

  Private Sub cmdAntennentest_Clicked(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmdAntennentest.Clicked
    Dim Antenne_Breitengrad, Antenne_Längengrad, Antenne_Höhe, StdAbw_Mittelwert_Höhe As Double
    ' A click during a running test comes in through DoEvents, re-entering this handler. It only
    ' sets the abort flag and disables the button, and the outer loop still running below does the
    ' shutdown.
    If Antennentest_läuft Then
      If Messagebox_mit_Standardbuttons_anzeigen("Antennentest wirklich beenden?", MessageBoxButtons.OKCancel, MessageBoxDefaultButton.Button2) = MsgBoxResult.Ok Then
        Antennentest_Text_anhängen("Abbruch durch Benutzer")
        cmdAntennentest.Enabled = False
        _Antennentest_abbrechen = True
        Application.DoEvents()
      End If
      Exit Sub
    End If
    ' Writes a header block to the coordinate log: a 100-character '=' separator line, the project
    ' name and the start time.
    Logdatei_Ausgabe(GPS.GPS_Koordinaten_Log_Dateiname, "", eLogdatei_Datumsausgabe.keine)
    Logdatei_Ausgabe(GPS.GPS_Koordinaten_Log_Dateiname, String_anhand_Zeichen_und_Anzahl("=", 100), eLogdatei_Datumsausgabe.keine)
    Logdatei_Ausgabe(GPS.GPS_Koordinaten_Log_Dateiname, "", eLogdatei_Datumsausgabe.keine)
    Logdatei_Ausgabe(GPS.GPS_Koordinaten_Log_Dateiname, "Projekt: " & Projektname, eLogdatei_Datumsausgabe.keine)
    Logdatei_Ausgabe(GPS.GPS_Koordinaten_Log_Dateiname, Now.ToString("dd.MM.yyyy HH:mm:ss"), eLogdatei_Datumsausgabe.keine)
    Logdatei_Ausgabe(GPS.GPS_Koordinaten_Log_Dateiname, "", eLogdatei_Datumsausgabe.keine)
    Logdatei_Ausgabe(GPS.GPS_Koordinaten_Log_Dateiname, String_anhand_Zeichen_und_Anzahl("=", 100), eLogdatei_Datumsausgabe.keine)
    Logdatei_Ausgabe(GPS.GPS_Koordinaten_Log_Dateiname, "", eLogdatei_Datumsausgabe.keine)
    Dim Durchläufe As Integer = 0
    Dim Iterator As Decimal = 100
    Dim PNR_3stellig As Integer = 1
    Dim Epochen_pro_Setup As Integer = txtEpochen_Antennentest.Value
    GPS_Antenne.ParentForm = Me
    ' A measurement is set to end after the chosen number of epochs, and the three limits are set
    ' to 10 for the test run.
    Parameter.GPS_Messung_beenden_Epochen = Epochen_pro_Setup.ToString
    Parameter.GPS_Abweichung_Epochen_max = "9"
    _GPS_Epochen_Grenzwert = 10
    _GPS_KQ_Grenzwert = 10
    _GPS_DOP_Grenzwert = 10
    itmDurchläufe_Antennentest.Text = "0"
    _Antennentest_abbrechen = False
    Antennentest_läuft = True
    cmdAntennentest.Text = "Antennentest stoppen"
    txtEpochen_Antennentest.Enabled = False
    ' Pages 0 to 4 are hidden while the test runs and shown again after the loop.
    For i As Integer = 0 To 4 Step 1
      DetailView1.Pages(i).PagingItem.Visible = False
    Next
    Application.DoEvents()
    ' Each pass disconnects, reconnects, waits for the required 2D quality, takes two
    ' measurements, then pauses before the next pass until an abort or an exception.
    Do
      Try
        If GPS_Antenne.Antenne_verbunden Then
          'Verbindung trennen
          Antennentest_Text_anhängen("Verbindung wird getrennt...")
          GPS_Antenne.Antenne_trennen()
          If Antennentest_Warteschleife(10000) = False Then Exit Do
        End If
        Antennentest_Text_anhängen("Verbindung wird neu aufgebaut...")
        Dim Verbunden As Boolean = False
        ' Reconnection is retried every 5 seconds until it succeeds or the test is aborted.
        Do While Verbunden = False
          If _Antennentest_abbrechen Then Exit Do
          If GPS_Antenne.Antenne_verbinden = False Then
            Antennentest_Text_anhängen("Verbindungsaufbau nicht erfolgreich!")
            Antennentest_Text_anhängen("Neuer Versuch in wenigen Sekunden...")
            GPS_Antenne.Antenne_trennen()
            If Antennentest_Warteschleife(5000) = False Then Exit Do
          Else
            Antennentest_Text_anhängen("Verbindung OK!")
            Verbunden = True
          End If
        Loop
        If _Antennentest_abbrechen Then Exit Do
        Aktualisiere_GPS_Verbindungsstatus()
        Me.Enabled = False : Me.Enabled = True : Activate()
        ' Old epochs are discarded so the quality check below only uses data received after the
        ' reconnect.
        _GPS_Daten.Clear()
        _GPS_Daten.TrimExcess()
        Antennentest_Text_anhängen("Auf Fix warten...")
        Dim Zeit As New Stopwatch
        Zeit.Reset()
        Zeit.Start()
        Dim Akt_Genauigkeit_Lage As Double = Double.MaxValue
        Dim Grenzwert_für_Lage As Double = Convert.ToDouble(INI_Wert_lesen(INIWert.Antennentest_MinKQ).Replace(".", ","))
        While Not (Akt_Genauigkeit_Lage < Grenzwert_für_Lage)
          NorbeTia.GNSS.Funktionen.Hole_aktuellste_Epoche_aus_Cache(_GPS_Daten)
          Akt_Genauigkeit_Lage = NorbeTia.GNSS.Funktionen.Genauigkeit_Lage(_GPS_Daten, NorbeTia.GNSS.Funktionen.unterstützte_KQ_Werte.gps_kq_2d)
          ' A non-positive quality counts as "no value" and keeps the loop waiting.
          If Akt_Genauigkeit_Lage <= 0 Then Akt_Genauigkeit_Lage = Double.MaxValue
          Antennentest_Warteschleife(1000)
          If _Antennentest_abbrechen Then Exit Do
          ' After 120 s without the required quality, the code waits 2 s and Continue Do restarts
          ' the whole pass, including disconnecting and reconnecting.
          If Zeit.ElapsedMilliseconds > 120000 Then
            'Timeoutbedingung für Genauigkeit
            Antennentest_Text_anhängen("Fix-Timeout (Koordinatenqualität > " & Grenzwert_für_Lage & " m)!")
            Threading.Thread.Sleep(2000)
            Continue Do
          End If
        End While
        Zeit.Stop()
        ' If the current point already holds epochs, cmdHinzu_Click is called so the next
        ' measurement does not add to that point.
        If _GPS_Punkte(Position_aktuell).Anzahl_der_Epochen > 0 Then
          'Erzwinge neuen Punkt:
          cmdHinzu_Click(cmdHinzu, New System.EventArgs)
          cmdAntennentest.SetFocus()
          Application.DoEvents()
        End If
        For j As Integer = 1 To 2 Step 1
          Antennentest_Text_anhängen("Nächste Messung in etwa 30 Sekunden...")
          If Antennentest_Warteschleife(30000) = False Then Exit Do
          ' Point numbers come from Iterator plus j/10: the first pass measures 100.1 and 100.2,
          ' the next 200.1 and 200.2. The culture's decimal comma is replaced by a dot.
          txtPNR_N.Text = (Iterator + j / 10).ToString.Replace(",", ".")
          Antennentest_Text_anhängen("messe PNR " & txtPNR_N.Text)
          'Messung starten
          cmdMessung_StartStop_Click(cmdMessung_StartStop, New System.EventArgs())
          Dim Akt_Anzahl_Epochen As Integer = -1
          ' Waits until the current point has exactly the configured number of epochs. The
          ' progress line is written only when the GGA count changes.
          While _GPS_Punkte(Position_aktuell).Anzahl_der_Epochen <> Epochen_pro_Setup
            If _Messung_GGA.Count <> Akt_Anzahl_Epochen Then
              Antennentest_Text_anhängen("Messung läuft (" & _Messung_GGA.Count & ")")
              Akt_Anzahl_Epochen = _Messung_GGA.Count
            End If
            Threading.Thread.Sleep(500)
            Application.DoEvents()
            If _Antennentest_abbrechen Then Exit Do
          End While
          'Warten, bis die Messung wirklich vollständig ist (alle Daten in Tabelle):
          While Messung_läuft
            Threading.Thread.Sleep(1000)
            Application.DoEvents()
            If _Antennentest_abbrechen Then Exit Do
          End While
          Antennentest_Text_anhängen("Messung abgeschlossen! (" & PNR_3stellig & ". Bestimmung)")
          PNR_3stellig += 1
          With _GPS_Punkte(Position_aktuell)
            Antennentest_Text_anhängen("KQ2D: " & .KQ2D.Replace(",", ".") & ", Satelliten: " & .SV)
            If _GPS_Punkte(Position_aktuell).Messdaten.Count > 0 Then
              Dim Maximale_Abweichung As Double = Double.MinValue
              Dim Maximale_Abweichung_P0 As Double = Double.MinValue
              Dim StdAbw_Mittelwert_NS As Double = Double.MinValue
              Dim StdAbw_Mittelwert_OW As Double = Double.MinValue
              Dim Mittelwert_Geoid As Double = Double.MinValue
              Dim Satelliten_Prozent As Double = Double.MinValue
              Dim KQ_2d_mittel As Double = Double.MinValue
              Dim KQ_2d_max As Double = Double.MinValue
              ' Only the two maximum deviations returned by GPS.Koordinaten_aus_Messdaten are
              ' logged, as absolute values with three decimals. The other result variables are not
              ' used here.
              GPS.Koordinaten_aus_Messdaten(.Messdaten, Antenne_Breitengrad, Antenne_Längengrad, Antenne_Höhe, txtAntennenhöhe.Value, False, StdAbw_Mittelwert_NS, StdAbw_Mittelwert_OW, Mittelwert_Geoid, Satelliten_Prozent, KQ_2d_mittel, KQ_2d_max, StdAbw_Mittelwert_Höhe, True, Maximale_Abweichung, Maximale_Abweichung_P0)
              Antennentest_Text_anhängen("max. Abweichung Mittel: " & Math.Abs(Maximale_Abweichung_P0).ToString("0.000"))
              Antennentest_Text_anhängen("max. Abweichung Epochen: " & Math.Abs(Maximale_Abweichung).ToString("0.000"))
            End If
          End With
          'Speicher freigeben:
          cmdHinzu_Click(cmdHinzu, New System.EventArgs)
          DetailView1.CurrentPageIndex = 5
          Application.DoEvents()
          If _Antennentest_abbrechen Then Exit Do
          If j = 1 Then
            ' The 30 s waited here plus the 30 s at the start of the next j give the announced 60
            ' seconds between the two measurements.
            Antennentest_Text_anhängen("Nächste Messung in etwa 60 Sekunden...")
            If Antennentest_Warteschleife(30000) = False Then Exit Do
          End If
        Next
        Durchläufe += 1
        itmDurchläufe_Antennentest.Text = Durchläufe
        If GPS_Antenne.Antenne_verbunden Then
          'Verbindung trennen
          Antennentest_Text_anhängen("Verbindung wird getrennt...")
          GPS_Antenne.Antenne_trennen()
        End If
        ' Pause between passes. For n minutes the countdown logs n, n-1 … 1, waiting
        ' _Speicher_aufräumen_Intervall each time. A value of 0 or less gives a flat 5 s sleep
        ' that does not check the abort flag.
        Dim Dauer_in_ganzen_Minuten As Integer = INI_Wert_lesen(INIWert.Antennentest_Pause)
        If Dauer_in_ganzen_Minuten <= 0 Then Threading.Thread.Sleep(5000)
        For m As Integer = Dauer_in_ganzen_Minuten To 1 Step -1
          Antennentest_Text_anhängen("Neue Verbindung in etwa " & m & " Minuten...")
          If Antennentest_Warteschleife(_Speicher_aufräumen_Intervall) = False Then Exit Do
        Next
        Iterator += 100
      Catch ex As Exception
        ' Any exception during a pass is shown and ends the test. Cleanup still runs below.
        Fehlerdialog(ex, "Fehler beim Antennentest!")
        Exit Do
      End Try
    Loop
    ' Shared exit path for aborts, errors and timeouts: disconnect, show the pages again, and
    ' reset the button and input state.
    If GPS_Antenne.Antenne_verbunden Then
      'Verbindung trennen
      Antennentest_Text_anhängen("Verbindung wird getrennt...")
      GPS_Antenne.Antenne_trennen()
    End If
    For i As Integer = 0 To 4 Step 1
      DetailView1.Pages(i).PagingItem.Visible = True
    Next
    Antennentest_läuft = False
    txtEpochen_Antennentest.Enabled = True
    cmdAntennentest.Enabled = True
    cmdAntennentest.Text = "Antennentest starten"
    Aktualisiere_GPS_Verbindungsstatus()
  End Sub

  ''' <summary>
  ''' Returns True after the full duration, or False as soon as the abort flag is seen. It checks
  ''' about every 200 ms, so 10000 ms means roughly 50 sleep-and-DoEvents rounds.
  ''' </summary>
  Private Function Antennentest_Warteschleife(Dauer_in_Millisekunden As Integer) As Boolean
    Dim StoppUhr As New System.Diagnostics.Stopwatch
    StoppUhr.Start()
    Do Until StoppUhr.ElapsedMilliseconds >= Dauer_in_Millisekunden
      Threading.Thread.Sleep(200)
      Application.DoEvents()
      If _Antennentest_abbrechen Then Return False
    Loop
    Return True
  End Function

#End Region

#Region "Punktverschub"

  Private Sub cmdPunktverschub_Click(sender As Object, e As EventArgs) Handles cmdPunktverschub.Click
    Try
      Using PV As New frmGPS_Messung_Punktverschub
        ' The dialog is only shown when the shift form reports that points exist. Otherwise the
        ' user gets the explanation instead.
        If PV.Punkte_vorhanden Then
          If PV.ShowDialog = DialogResult.OK Then
            'Punkte und Verschubebenen wurden eventuell bereinigt, Button muss aktualisiert werden:
            initialisiere_Punktverschub()
          End If
        Else
          Messagebox_mit_Standardbuttons_anzeigen("Punktverschub nicht möglich:" & Environment.NewLine & Environment.NewLine & "Mindestens ein Altpunkt muss als gleichnamiger Neupunkt per GPS aufgenommen worden sein.")
        End If
      End Using
    Catch ex As Exception
      Fehlerdialog(ex, "Fehler im GPS - Punktverschubdialog!")
    End Try
  End Sub

  Private Sub initialisiere_Punktverschub()
    ' Recomputes dX, dY, distance and direction from the shift point list into the form's fields.
    ' The button appearance below depends only on distance and direction.
    GPS.Punktverschub(GPS.Punktverschub_Punktnummernliste, _Punktverschub_dX, _Punktverschub_dY, _Punktverschub_Strecke, _Punktverschub_Richtung)
    ' Any non-zero distance or direction marks the button and both stake-out headers red, shows
    ' the distance with three decimals, and shows a 64-pixel direction image. Left alignment is
    ' applied only on portrait screens. With no shift, the defaults are restored.
    If _Punktverschub_Strecke <> 0 OrElse _Punktverschub_Richtung <> 0 Then
      cmdPunktverschub.ForeColor = Color.Red
      cmdPunktverschub.Text = "Verschub = " & _Punktverschub_Strecke.ToString("0.000")
      cmdPunktverschub.ImageDefault = GPS.Punktverschub_Image_zu_Richtung(_Punktverschub_Richtung, 64)
      cmdPunktverschub.ImageVgaDefault = cmdPunktverschub.ImageDefault
      If ist_Hochformat_Bildschirm() Then
        cmdPunktverschub.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleLeft
      End If
      HeaderAbsteckungDL.LabelForeColor = Color.Red
      HeaderAbsteckungDQ.LabelForeColor = Color.Red
    Else
      cmdPunktverschub.ForeColor = Color.Black
      cmdPunktverschub.Text = "Punktverschub"
      cmdPunktverschub.ImageDefault = Nothing
      cmdPunktverschub.ImageVgaDefault = Nothing
      cmdPunktverschub.TextAlignment = Renvaren.Controls.OutlookControls.Alignment.MiddleCenter
      HeaderAbsteckungDL.LabelForeColor = Color.Black
      HeaderAbsteckungDQ.LabelForeColor = Color.Black
    End If
    cmdPunktverschub.Update()
  End Sub

#End Region

#Region "Linienerfassung"

  Private Sub cmbTopografieModus_Changed(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles cmbTopografieModus.Changed
    ' Index 1 hides the other fields and puts several items on one line by clearing NewLine. On
    ' portrait screens the hidden items also get zero width. The line-type controls are shown only
    ' in this mode.
    If cmbTopografieModus.SelectedIndex = 1 Then
      'Abstandsmessung
      txtABM.Visible = False
      txtGST.Visible = False
      txtGST.NewLine = False
      txtDES.Visible = False
      cmbOA.Visible = False
      txtKST.NewLine = False
      Item46.Visible = False
      Item46.NewLine = False
      Item47.Visible = False
      Item47.NewLine = False
      txtSH.NewLine = False
      txtSH.ItemWidth = 100
      txtSY.ItemWidth = 90
      ' In this mode the base widths 100 and 90 are scaled only outside edit mode. The other
      ' branch always scales its 120.
      If _Bearbeiten_Modus = False Then
        txtSH.ItemWidth *= Skalierungsfaktor_X
        txtSY.ItemWidth *= Skalierungsfaktor_X
      End If
      If ist_Hochformat_Bildschirm() Then
        txtABM.ItemWidth = 0
        txtDES.ItemWidth = 0
        txtGST.ItemWidth = 0
        cmbOA.ItemWidth = 0
      End If
      ItemAGLinienartOben.Visible = True
      ItemAGLinienartUnten.Visible = True
      itmAGLinienart.Visible = True
    Else
      txtABM.Visible = True
      txtGST.Visible = True
      txtGST.NewLine = True
      txtDES.Visible = True
      cmbOA.Visible = True
      txtKST.NewLine = True
      Item46.Visible = True
      Item46.NewLine = True
      Item47.Visible = True
      Item47.NewLine = True
      txtSH.NewLine = True
      txtSH.ItemWidth = 120 * Skalierungsfaktor_X
      txtSY.ItemWidth = 120 * Skalierungsfaktor_X
      If ist_Hochformat_Bildschirm() Then
        txtABM.ItemWidth = 120 * Skalierungsfaktor_X
        txtDES.ItemWidth = 120 * Skalierungsfaktor_X
        txtGST.ItemWidth = 120 * Skalierungsfaktor_X
        cmbOA.ItemWidth = 120 * Skalierungsfaktor_X
      End If
      ItemAGLinienartOben.Visible = False
      ItemAGLinienartUnten.Visible = False
      itmAGLinienart.Visible = False
    End If
  End Sub

  Private Sub itmAGLinienart_GotFocus(sender As Object, e As Renvaren.Controls.DetailView.ItemEventArgs) Handles itmAGLinienart.GotFocus
    ' Focus landing on the line-type item is passed on to the line-function button if it is
    ' enabled, otherwise to the dialog button.
    If cmdAGLinienfunktion.Enabled Then
      cmdAGLinienfunktion.Focus()
    Else
      cmdAGDialog.Focus()
    End If
  End Sub

  Private Sub cmdAGLinienarten_Click(sender As Object, e As EventArgs) Handles cmdAGLinienarten.Click
    Try
      ' The MouseClick handler already switched the line type and set this flag. The flag is
      ' cleared and Click ends, so one tap does not switch twice.
      If _cmdAGLinienarten_MouseClick_Handled Then
        'Behandlung wurde bereits beim Event MouseClick vollzogen!
        _cmdAGLinienarten_MouseClick_Handled = False
        Exit Sub
      End If
      ' With no line types stored, a click opens the line management instead of switching.
      If Parameter.Linienerfassung_Linienarten_in_DB.Count = 0 Then
        'Linienfunktionsverwaltung öffnen
        Linienverwaltung_aufrufen()
      Else
        'Linienart durchschalten
        Linienart_Topografie_durchschalten()
      End If
    Catch ex As Exception
      Fehler_Log_Datei_schreiben(ex, "Fehler beim Wechseln der Linienart!")
    End Try
  End Sub

  Private Sub cmdAGLinienarten_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cmdAGLinienarten.MouseClick
    If Parameter.Linienerfassung_Linienarten_in_DB.Count > 0 Then
      _cmdAGLinienarten_MouseClick_Handled = True
      ' Taps at or right of one fifth of the width call the default switch, and taps left of it
      ' pass False. With a 200-pixel button, X below 40 takes the False path.
      If e.X >= cmdAGLinienarten.Width / 5 Then
        'rechte 80% der Button-Breite
        Linienart_Topografie_durchschalten()
      Else
        Linienart_Topografie_durchschalten(False)
      End If
    End If
  End Sub

#End Region


End Class
